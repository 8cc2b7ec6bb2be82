' Defines serializable data-contract records that DataContractSerializer reads from and writes to
' XML. There are seven record classes, each holding string, integer, decimal or array values
' behind properties. YacimientosR holds an array of PozosR and EntidadR holds an array of
' ContabilidadR; the other classes stand alone. Every class follows the same pattern: a private
' field backs each DataMember property, and the setter stores a changed value and then calls
' RaisePropertyChanged. An ExtensionData slot keeps XML elements that the contract does not
' declare, so they survive a read-then-write round trip. Instances share no state, and no call
' order is required.
Option Strict On
Option Explicit On


Namespace srvCR
    
    ''' <summary>
    ''' The serializer matches incoming XML against the contract Name and Namespace strings, not the
    ''' class name, so changing either string stops elements from binding. DebuggerStepThrough makes
    ''' the debugger step over these members. Serializable also admits formatter-based serialization
    ''' of the private fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="YacimientosR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class YacimientosR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Formatter serialization skips this field. DataContractSerializer fills it through the
        ''' ExtensionData property with any incoming elements that match no DataMember here, and
        ''' writes them back out when this object is serialized again.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets formatter deserialization accept a stream that lacks this field,
        ''' leaving it Nothing. Each element of the array is a PozosR.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PozosField() As PozosR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private YacimientoField As String
        
        ''' <summary>
        ''' Browsable(false) hides this slot from property grids. The serializer, not application
        ''' code, normally reads and writes it, and unlike the other setters this one raises no
        ''' change notification.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because DataMember sits on the property, the serializer reads and writes through these
        ''' accessors. With no Order or Name given, the element is named Pozos and, by alphabetical
        ''' ordering, comes before Yacimiento in the XML.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Pozos() As PozosR()
            Get
                Return Me.PozosField
            End Get
            Set
                ' The check is by reference. It fires for a different array even when the contents
                ' are equal. It does not fire when a caller edits elements of the stored array,
                ' because that same instance is what the getter returned. Example: arr(0) = p2 on
                ' the array obtained from Pozos changes the data without any PropertyChanged.
                If (Object.ReferenceEquals(Me.PozosField, value) <> true) Then
                    ' The value is stored before the event is raised, so handlers that read Pozos
                    ' already see the new array.
                    Me.PozosField = value
                    Me.RaisePropertyChanged("Pozos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Yacimiento() As String
            Get
                Return Me.YacimientoField
            End Get
            Set
                ' Strings are compared by reference too. Assigning a separately built string with
                ' the same text as the current one stores it and raises the event anyway, while
                ' assigning Nothing over Nothing does nothing.
                If (Object.ReferenceEquals(Me.YacimientoField, value) <> true) Then
                    Me.YacimientoField = value
                    Me.RaisePropertyChanged("Yacimiento")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Declaring the event makes Visual Basic create the hidden PropertyChangedEvent delegate
        ''' field that RaisePropertyChanged reads.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each setter calls this only after its field holds the new value. The name passed must
        ''' match the property name exactly for data bindings to react.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied into a local first, so a handler removed on another thread
            ' between the null test and the call cannot turn the call into a null reference.
            ' During deserialization no handler is attached yet, so the setters store values
            ' without raising anything.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' The sender is Me, so a handler shared between several records can tell which one
                ' changed.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Follows the same contract pattern as YacimientosR and holds one string for each item of the
    ''' Pozos array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PozosR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class PozosR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Stays Nothing until it is set or read from a message; a missing element leaves it
        ''' Nothing rather than an empty string.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PozoField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Pozo() As String
            Get
                Return Me.PozoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PozoField, value) <> true) Then
                    Me.PozoField = value
                    Me.RaisePropertyChanged("Pozo")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' Not applies to the whole Is test here, so the condition reads as "the handler list
            ' is not Nothing".
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Groups two strings with an array of ContabilidadR records. Members serialize in alphabetical
    ''' order (Ambito, ClaveEntidad, Contabilidad) regardless of their order in this class.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EntidadR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class EntidadR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AmbitoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ClaveEntidadField As String
        
        ''' <summary>
        ''' Nothing and an empty array differ. By default the serializer writes Nothing as a nil
        ''' element and an empty array as an element with no children.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContabilidadField() As ContabilidadR
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Ambito() As String
            Get
                Return Me.AmbitoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AmbitoField, value) <> true) Then
                    Me.AmbitoField = value
                    Me.RaisePropertyChanged("Ambito")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ClaveEntidad() As String
            Get
                Return Me.ClaveEntidadField
            End Get
            Set
                ' As with the other string members, no trimming, length or format check is
                ' applied; any text, including an empty string, is stored as given.
                If (Object.ReferenceEquals(Me.ClaveEntidadField, value) <> true) Then
                    Me.ClaveEntidadField = value
                    Me.RaisePropertyChanged("ClaveEntidad")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Contabilidad() As ContabilidadR()
            Get
                Return Me.ContabilidadField
            End Get
            Set
                ' Replacing the array raises Contabilidad. Changing IdContabilidad on an element
                ' raises only that element's own event, because this class never subscribes to the
                ' elements.
                If (Object.ReferenceEquals(Me.ContabilidadField, value) <> true) Then
                    Me.ContabilidadField = value
                    Me.RaisePropertyChanged("Contabilidad")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Wraps a single integer. Unlike the string and array members elsewhere, it cannot be Nothing,
    ''' so callers cannot tell an absent element from a stored 0.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ContabilidadR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class ContabilidadR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Defaults to 0 when a message or formatter stream does not carry it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IdContabilidadField As Integer
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IdContabilidad() As Integer
            Get
                Return Me.IdContabilidadField
            End Get
            Set
                ' Integers are compared by value through Equals. Setting 5 when 5 is stored is
                ' skipped with no event; setting 7 stores it and raises IdContabilidad.
                If (Me.IdContabilidadField.Equals(value) <> true) Then
                    Me.IdContabilidadField = value
                    Me.RaisePropertyChanged("IdContabilidad")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds two text values. The date is kept as a String, so no format is parsed or checked here,
    ''' and the serializer writes whatever text was assigned.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DispersionDelRecursoR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class DispersionDelRecursoR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaDeIdentField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumIdSolicitudField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FechaDeIdent() As String
            Get
                Return Me.FechaDeIdentField
            End Get
            Set
                ' No conversion happens on assignment. For example, two different date spellings
                ' for the same day are both stored exactly as given and compared only by instance.
                If (Object.ReferenceEquals(Me.FechaDeIdentField, value) <> true) Then
                    Me.FechaDeIdentField = value
                    Me.RaisePropertyChanged("FechaDeIdent")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumIdSolicitud() As String
            Get
                Return Me.NumIdSolicitudField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumIdSolicitudField, value) <> true) Then
                    Me.NumIdSolicitudField = value
                    Me.RaisePropertyChanged("NumIdSolicitud")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds six values for one expense. Dates and identifiers stay strings and only the amount is
    ''' numeric, so any format rules for the strings belong to the code that fills them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="IdentificacionDelGastoR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class IdentificacionDelGastoR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AcuerdoGastoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescripcionGastoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaDeGastoField As String
        
        ''' <summary>
        ''' Decimal keeps exact base-10 digits, so an amount such as 1234.56 is stored without
        ''' binary rounding. It reads 0 when the element is absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImporteGastoField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumFolioDocField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UUIDField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AcuerdoGasto() As String
            Get
                Return Me.AcuerdoGastoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AcuerdoGastoField, value) <> true) Then
                    Me.AcuerdoGastoField = value
                    Me.RaisePropertyChanged("AcuerdoGasto")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DescripcionGasto() As String
            Get
                Return Me.DescripcionGastoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DescripcionGastoField, value) <> true) Then
                    Me.DescripcionGastoField = value
                    Me.RaisePropertyChanged("DescripcionGasto")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FechaDeGasto() As String
            Get
                Return Me.FechaDeGastoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FechaDeGastoField, value) <> true) Then
                    Me.FechaDeGastoField = value
                    Me.RaisePropertyChanged("FechaDeGasto")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ImporteGasto() As Decimal
            Get
                Return Me.ImporteGastoField
            End Get
            Set
                ' Decimal.Equals compares numeric value and ignores scale. With 10.5 stored,
                ' assigning 10.50 counts as equal, so the field keeps 10.5 with its single decimal
                ' place and no event is raised. Assigning 10.51 stores it and raises ImporteGasto.
                If (Me.ImporteGastoField.Equals(value) <> true) Then
                    ' Because equal values are skipped, the scale of the first value assigned is
                    ' the one the serializer later writes.
                    Me.ImporteGastoField = value
                    Me.RaisePropertyChanged("ImporteGasto")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumFolioDoc() As String
            Get
                Return Me.NumFolioDocField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumFolioDocField, value) <> true) Then
                    Me.NumFolioDocField = value
                    Me.RaisePropertyChanged("NumFolioDoc")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as plain text; nothing here checks its shape or converts it to a Guid.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Links to another document by a folio, that folio's date and a month, all held as strings.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="IngresosHidrocarburosDocumentoRelacionadoR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class IngresosHidrocarburosDocumentoRelacionadoR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaFolioFiscalVinculadoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FolioFiscalVinculadoField As String
        
        ''' <summary>
        ''' Mes is text, so values such as "03" and "3" are distinct to the setter's comparison and
        ''' to the serializer, and both are accepted.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MesField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FechaFolioFiscalVinculado() As String
            Get
                Return Me.FechaFolioFiscalVinculadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FechaFolioFiscalVinculadoField, value) <> true) Then
                    Me.FechaFolioFiscalVinculadoField = value
                    Me.RaisePropertyChanged("FechaFolioFiscalVinculado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FolioFiscalVinculado() As String
            Get
                Return Me.FolioFiscalVinculadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FolioFiscalVinculadoField, value) <> true) Then
                    Me.FolioFiscalVinculadoField = value
                    Me.RaisePropertyChanged("FolioFiscalVinculado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Mes() As String
            Get
                Return Me.MesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MesField, value) <> true) Then
                    Me.MesField = value
                    Me.RaisePropertyChanged("Mes")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so a subclass can raise notifications for members it adds. Nothing checks
        ''' that the name belongs to a real property.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
