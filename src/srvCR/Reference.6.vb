' Declares serializable data-contract types whose members are strings or, in ImpuestosConcepto40R,
' arrays of other contract types, so objects can be read from and written to a service message.
' Each class keeps an ExtensionData bag that the DataContractSerializer fills with incoming
' members the class does not declare and writes back out on the next serialization, so data added
' by the other side survives a round trip. Each public setter stores a new value only when the
' reference differs from the current one, then raises PropertyChanged through that class's own
' RaisePropertyChanged. The classes share no state with each other, and no method needs to be
' called in any particular order.
Option Strict On
Option Explicit On


Namespace srvCR
    
    ''' <summary>
    ''' The DataContract Name and namespace form the wire identity of the type and must match what
    ''' the service sends and expects; the CLR class name can change freely but these strings
    ''' cannot. DebuggerStepThrough makes the debugger step over these accessors, and Serializable
    ''' also lets binary or SOAP formatters persist instances.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EtiquetaPersonalizada40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class EtiquetaPersonalizada40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The extension bag is excluded from Serializable-style formatting; only the
        ''' DataContractSerializer reaches it, through the IExtensibleDataObject interface.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a Serializable-style stream that lacks this field still deserialize,
        ''' leaving the field as Nothing instead of failing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValorField As String
        
        '''<summary>
        '''Devuelve o establece los datos de extensión del objeto.
        '''</summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' The setter assigns without comparing references and raises no PropertyChanged,
                ' because the serializer sets the bag during deserialization and no binding
                ' depends on it.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Name given, the element name on the wire is the property name, so renaming the
        ''' property breaks compatibility; with no Order given, the serializer writes members
        ''' alphabetically, here Nombre before Valor.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Nombre() As String
            Get
                Return Me.NombreField
            End Get
            Set
                ' The test compares references, not text: if the field holds one "abc" instance
                ' and a separately built "abc" string is assigned, the event still fires;
                ' assigning the same instance, or Nothing when the field is already Nothing, does
                ' nothing at all.
                If (Object.ReferenceEquals(Me.NombreField, value) <> true) Then
                    Me.NombreField = value
                    ' The name passed must match the property name exactly, since listeners such
                    ' as data bindings look up the changed property by this string.
                    Me.RaisePropertyChanged("Nombre")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Valor() As String
            Get
                Return Me.ValorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ValorField, value) <> true) Then
                    Me.ValorField = value
                    Me.RaisePropertyChanged("Valor")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers attach to one instance only; an object produced by deserialization starts with
        ''' no subscribers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters can call this
        ''' unconditionally; handlers run synchronously on the thread that invoked the setter. It is
        ''' Protected so that derived classes can raise notifications for properties they add.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Same layout as EtiquetaPersonalizada40R except that the second member is Puesto; because the
    ''' contract name differs, the service treats the two types as distinct.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FirmaOnLine40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class FirmaOnLine40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PuestoField As String
        
        '''<summary>
        '''Devuelve o establece los datos de extensión del objeto.
        '''</summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Nombre() As String
            Get
                Return Me.NombreField
            End Get
            Set
                ' Clearing the name by assigning Nothing raises the event only when a non-Nothing
                ' reference was stored before.
                If (Object.ReferenceEquals(Me.NombreField, value) <> true) Then
                    Me.NombreField = value
                    Me.RaisePropertyChanged("Nombre")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Puesto() As String
            Get
                Return Me.PuestoField
            End Get
            Set
                ' Alphabetical member order puts Nombre before Puesto in serialized output.
                If (Object.ReferenceEquals(Me.PuestoField, value) <> true) Then
                    Me.PuestoField = value
                    Me.RaisePropertyChanged("Puesto")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' A single-member contract; apart from the extension bag, Nombre is its whole payload.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DetalleRetencionLocal40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class DetalleRetencionLocal40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreField As String
        
        '''<summary>
        '''Devuelve o establece los datos de extensión del objeto.
        '''</summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Nombre() As String
            Get
                Return Me.NombreField
            End Get
            Set
                ' Only a change of reference triggers notification, so reassigning the value just
                ' read back from the getter raises nothing.
                If (Object.ReferenceEquals(Me.NombreField, value) <> true) Then
                    Me.NombreField = value
                    Me.RaisePropertyChanged("Nombre")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Structurally identical to DetalleRetencionLocal40R, but the distinct contract name means an
    ''' instance of one type cannot stand in for the other on the wire.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DetalleTrasladoLocal40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class DetalleTrasladoLocal40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreField As String
        
        '''<summary>
        '''Devuelve o establece los datos de extensión del objeto.
        '''</summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Nombre() As String
            Get
                Return Me.NombreField
            End Get
            Set
                ' Same reference-based guard as the other setters; an empty string and Nothing are
                ' different references, so switching between them raises the event.
                If (Object.ReferenceEquals(Me.NombreField, value) <> true) Then
                    Me.NombreField = value
                    Me.RaisePropertyChanged("Nombre")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The identifier travels as a plain string; nothing here checks its format, so any text,
    ''' including an empty string, serializes unchanged.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CfdiRelacionado40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class CfdiRelacionado40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UUIDField As String
        
        '''<summary>
        '''Devuelve o establece los datos de extensión del objeto.
        '''</summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set
                ' Setting UUID to a new instance with identical text still notifies listeners,
                ' because equality is by reference only.
                If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds four independent string members; with no Order specified they are written in
    ''' alphabetical order: DomicilioFiscal, Nombre, RegimenFiscal, then Rfc. Adding a member whose
    ''' name sorts between them changes where it appears in the output.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ACuentaTerceros40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class ACuentaTerceros40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DomicilioFiscalACuentaTercerosField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreACuentaTercerosField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegimenFiscalACuentaTercerosField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RfcACuentaTercerosField As String
        
        '''<summary>
        '''Devuelve o establece los datos de extensión del objeto.
        '''</summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DomicilioFiscalACuentaTerceros() As String
            Get
                Return Me.DomicilioFiscalACuentaTercerosField
            End Get
            Set
                ' Each of the four setters is guarded separately, so changing one member notifies
                ' only for that member's name.
                If (Object.ReferenceEquals(Me.DomicilioFiscalACuentaTercerosField, value) <> true) Then
                    Me.DomicilioFiscalACuentaTercerosField = value
                    Me.RaisePropertyChanged("DomicilioFiscalACuentaTerceros")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NombreACuentaTerceros() As String
            Get
                Return Me.NombreACuentaTercerosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NombreACuentaTercerosField, value) <> true) Then
                    Me.NombreACuentaTercerosField = value
                    Me.RaisePropertyChanged("NombreACuentaTerceros")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RegimenFiscalACuentaTerceros() As String
            Get
                Return Me.RegimenFiscalACuentaTercerosField
            End Get
            Set
                ' No cross-member check exists; any combination of set and unset members
                ' serializes, with unset ones left as Nothing.
                If (Object.ReferenceEquals(Me.RegimenFiscalACuentaTercerosField, value) <> true) Then
                    Me.RegimenFiscalACuentaTercerosField = value
                    Me.RaisePropertyChanged("RegimenFiscalACuentaTerceros")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RfcACuentaTerceros() As String
            Get
                Return Me.RfcACuentaTercerosField
            End Get
            Set
                ' The string literal here must stay in sync with the property name if the property
                ' is ever renamed.
                If (Object.ReferenceEquals(Me.RfcACuentaTercerosField, value) <> true) Then
                    Me.RfcACuentaTercerosField = value
                    Me.RaisePropertyChanged("RfcACuentaTerceros")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Groups four arrays of other contract types, two for retentions and two for transfers; each
    ''' array is serialized as a collection of elements of its own contract type.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ImpuestosConcepto40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class ImpuestosConcepto40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' An array field left as Nothing and an empty array are different states: one has no array
        ''' at all, the other has an array with zero elements.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RetencionesField() As RetencionConcepto40R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RetencionesLocalesField() As RetencionLocal40R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TrasladosField() As TrasladoConcepto40R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TrasladosLocalesField() As TrasladoLocal40R
        
        '''<summary>
        '''Devuelve o establece los datos de extensión del objeto.
        '''</summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Retenciones() As RetencionConcepto40R()
            Get
                Return Me.RetencionesField
            End Get
            Set
                ' The guard compares array references, so replacing an element inside the existing
                ' array (for example Retenciones(0) = x) changes the data without raising
                ' PropertyChanged; only assigning a different array instance notifies.
                If (Object.ReferenceEquals(Me.RetencionesField, value) <> true) Then
                    Me.RetencionesField = value
                    Me.RaisePropertyChanged("Retenciones")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RetencionesLocales() As RetencionLocal40R()
            Get
                Return Me.RetencionesLocalesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RetencionesLocalesField, value) <> true) Then
                    ' Assigning the array already held, even after its contents were edited, is
                    ' skipped by the guard, so callers who need a notification must assign a new
                    ' array.
                    Me.RetencionesLocalesField = value
                    Me.RaisePropertyChanged("RetencionesLocales")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Traslados() As TrasladoConcepto40R()
            Get
                Return Me.TrasladosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TrasladosField, value) <> true) Then
                    Me.TrasladosField = value
                    Me.RaisePropertyChanged("Traslados")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TrasladosLocales() As TrasladoLocal40R()
            Get
                Return Me.TrasladosLocalesField
            End Get
            Set
                ' The getter returns the stored array itself, so a caller can change its elements
                ' and the object's state changes along with them.
                If (Object.ReferenceEquals(Me.TrasladosLocalesField, value) <> true) Then
                    Me.TrasladosLocalesField = value
                    Me.RaisePropertyChanged("TrasladosLocales")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raised only by the four array setters; the ExtensionData setter never calls it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
