' Declares three serializable data contracts for maritime transport, merchandise lines and vehicle
' identification, exchanged through DataContractSerializer under an explicit contract name and XML
' namespace. Every class follows the same pattern: a private backing field per member, a public
' DataMember property whose setter stores a changed value and then calls RaisePropertyChanged, and
' an ExtensionData slot that keeps incoming XML members the class does not declare so they are
' written back out. The maritime contract holds an array of container contracts. The merchandise
' contract holds three arrays and one nested object of further contract types, and all of these
' are held by reference. No member is validated; any value, including Nothing, is stored as given.
Namespace srvCR
    
    ''' <summary>
    ''' The explicit Name and Namespace in DataContractAttribute fix the XML names the serializer
    ''' reads and writes, so renaming the VB class is harmless, while editing either string makes
    ''' instances unreadable to a peer expecting the current contract. SerializableAttribute also
    ''' lets field-based formatters serialize the private fields directly, which is why each field
    ''' carries its own attribute. DebuggerStepThrough makes the debugger step over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CartaPorteMercanciasTransporteMaritimo20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class CartaPorteMercanciasTransporteMaritimo20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Receives XML members for this contract that the class does not declare;
        ''' DataContractSerializer fills it on read and emits it again on write through
        ''' ExtensionData. NonSerialized keeps it out of field-based formatters, so a binary round
        ''' trip loses that data while a data-contract round trip keeps it.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets field-based deserialization succeed when a stream lacks this field,
        ''' which then keeps its default. Being Nullable, a new instance holds Nothing here rather
        ''' than 0, and Nothing is written as a nil element.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AnioEmbarcacionField As System.Nullable(Of Integer)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CaladoField As System.Nullable(Of Decimal)
        
        ''' <summary>
        ''' The class keeps whatever array reference it is given, so a caller that later changes
        ''' elements of that same array changes this object's data without any notification.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContenedorField() As CartaPorteMercanciasTransporteMaritimoContenedor20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EsloraField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LineaNavieraField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MangaField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MatriculaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NacionalidadEmbarcField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreAgenteNavieroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreAsegField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreEmbarcField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumAutorizacionNavieroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumCertITCField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumConocEmbarcField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumPermisoSCTField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumPolizaSeguroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumViajeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumeroOMIField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PermSCTField As String
        
        ''' <summary>
        ''' PermSCT and NumPermisoSCT are two independent members with separate fields and separate
        ''' notification names; setting one leaves the other untouched.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoCargaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoEmbarcacionField As String
        
        ''' <summary>
        ''' Unlike the other numeric fields this one is a plain Decimal, so a new instance holds 0
        ''' and serializes it as 0; it has no way to express an unset value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UnidadesDeArqBrutoField As Decimal
        
        ''' <summary>
        ''' The serializer calls this getter when writing and the setter when reading. Replacing or
        ''' clearing the value discards the preserved unknown members, and unlike the other setters
        ''' it raises no PropertyChanged.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataMemberAttribute with no IsRequired or Order: the member may be missing on read, and
        ''' members are written in ordinal alphabetical order of their names, which matches the
        ''' order the properties appear in this class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AnioEmbarcacion() As System.Nullable(Of Integer)
            Get
                Return Me.AnioEmbarcacionField
            End Get
            Set
                ' Nullable(Of Integer).Equals compares presence first and then value: Nothing to
                ' Nothing or 2010 to 2010 stores nothing and raises no event, while Nothing to
                ' 2010 or 2010 to Nothing assigns and notifies.
                If (Me.AnioEmbarcacionField.Equals(value) <> True) Then
                    Me.AnioEmbarcacionField = value
                    ' The field is assigned before the event is raised, so handlers that read the
                    ' property see the new value; the name string is not checked against the
                    ' property, so a mistyped name still compiles but listeners filtering by name
                    ' miss the change.
                    Me.RaisePropertyChanged("AnioEmbarcacion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Calado() As System.Nullable(Of Decimal)
            Get
                Return Me.CaladoField
            End Get
            Set
                ' Decimal equality is numeric and ignores scale: if the field holds 1.0 and 1.00
                ' is assigned, Equals returns True, so the field keeps 1.0 with its original scale
                ' and no event fires.
                If (Me.CaladoField.Equals(value) <> True) Then
                    Me.CaladoField = value
                    Me.RaisePropertyChanged("Calado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Contenedor() As CartaPorteMercanciasTransporteMaritimoContenedor20R()
            Get
                Return Me.ContenedorField
            End Get
            Set
                ' Arrays are compared by reference, not by content: assigning a different array
                ' with identical elements stores it and raises PropertyChanged, while editing
                ' elements of the current array never does.
                If (Object.ReferenceEquals(Me.ContenedorField, value) <> True) Then
                    Me.ContenedorField = value
                    Me.RaisePropertyChanged("Contenedor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Eslora() As System.Nullable(Of Decimal)
            Get
                Return Me.EsloraField
            End Get
            Set
                If (Me.EsloraField.Equals(value) <> True) Then
                    Me.EsloraField = value
                    Me.RaisePropertyChanged("Eslora")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LineaNaviera() As String
            Get
                Return Me.LineaNavieraField
            End Get
            Set
                ' Strings are compared by reference, so assigning an equal string that is a
                ' different instance, such as one built at runtime, stores it and notifies even
                ' though the text is unchanged; assigning the very same instance, or Nothing over
                ' Nothing, does nothing.
                If (Object.ReferenceEquals(Me.LineaNavieraField, value) <> True) Then
                    Me.LineaNavieraField = value
                    Me.RaisePropertyChanged("LineaNaviera")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Manga() As System.Nullable(Of Decimal)
            Get
                Return Me.MangaField
            End Get
            Set
                If (Me.MangaField.Equals(value) <> True) Then
                    Me.MangaField = value
                    Me.RaisePropertyChanged("Manga")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Matricula() As String
            Get
                Return Me.MatriculaField
            End Get
            Set
                ' An empty string and Nothing are different references, so switching between them
                ' notifies, and the serializer writes them differently: an empty element versus a
                ' nil element.
                If (Object.ReferenceEquals(Me.MatriculaField, value) <> True) Then
                    Me.MatriculaField = value
                    Me.RaisePropertyChanged("Matricula")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NacionalidadEmbarc() As String
            Get
                Return Me.NacionalidadEmbarcField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NacionalidadEmbarcField, value) <> True) Then
                    Me.NacionalidadEmbarcField = value
                    Me.RaisePropertyChanged("NacionalidadEmbarc")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NombreAgenteNaviero() As String
            Get
                Return Me.NombreAgenteNavieroField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NombreAgenteNavieroField, value) <> True) Then
                    Me.NombreAgenteNavieroField = value
                    Me.RaisePropertyChanged("NombreAgenteNaviero")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NombreAseg() As String
            Get
                Return Me.NombreAsegField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NombreAsegField, value) <> True) Then
                    Me.NombreAsegField = value
                    Me.RaisePropertyChanged("NombreAseg")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NombreEmbarc() As String
            Get
                Return Me.NombreEmbarcField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NombreEmbarcField, value) <> True) Then
                    Me.NombreEmbarcField = value
                    Me.RaisePropertyChanged("NombreEmbarc")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumAutorizacionNaviero() As String
            Get
                Return Me.NumAutorizacionNavieroField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumAutorizacionNavieroField, value) <> True) Then
                    Me.NumAutorizacionNavieroField = value
                    Me.RaisePropertyChanged("NumAutorizacionNaviero")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumCertITC() As String
            Get
                Return Me.NumCertITCField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumCertITCField, value) <> True) Then
                    Me.NumCertITCField = value
                    Me.RaisePropertyChanged("NumCertITC")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumConocEmbarc() As String
            Get
                Return Me.NumConocEmbarcField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumConocEmbarcField, value) <> True) Then
                    Me.NumConocEmbarcField = value
                    Me.RaisePropertyChanged("NumConocEmbarc")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumPermisoSCT() As String
            Get
                Return Me.NumPermisoSCTField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumPermisoSCTField, value) <> True) Then
                    Me.NumPermisoSCTField = value
                    Me.RaisePropertyChanged("NumPermisoSCT")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumPolizaSeguro() As String
            Get
                Return Me.NumPolizaSeguroField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumPolizaSeguroField, value) <> True) Then
                    Me.NumPolizaSeguroField = value
                    Me.RaisePropertyChanged("NumPolizaSeguro")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumViaje() As String
            Get
                Return Me.NumViajeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumViajeField, value) <> True) Then
                    Me.NumViajeField = value
                    Me.RaisePropertyChanged("NumViaje")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' NumeroOMI sorts after NumViaje because member ordering is ordinal: uppercase V (0x56)
        ''' comes before lowercase e (0x65). Moving this property elsewhere in the class changes
        ''' nothing on the wire, while renaming either member would change the order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumeroOMI() As String
            Get
                Return Me.NumeroOMIField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumeroOMIField, value) <> True) Then
                    Me.NumeroOMIField = value
                    Me.RaisePropertyChanged("NumeroOMI")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PermSCT() As String
            Get
                Return Me.PermSCTField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PermSCTField, value) <> True) Then
                    Me.PermSCTField = value
                    Me.RaisePropertyChanged("PermSCT")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoCarga() As String
            Get
                Return Me.TipoCargaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TipoCargaField, value) <> True) Then
                    Me.TipoCargaField = value
                    Me.RaisePropertyChanged("TipoCarga")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoEmbarcacion() As String
            Get
                Return Me.TipoEmbarcacionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TipoEmbarcacionField, value) <> True) Then
                    Me.TipoEmbarcacionField = value
                    Me.RaisePropertyChanged("TipoEmbarcacion")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning 0 to a new instance raises no event, because the field already holds 0; the
        ''' first notification comes only when a different numeric value is assigned.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UnidadesDeArqBruto() As Decimal
            Get
                Return Me.UnidadesDeArqBrutoField
            End Get
            Set
                If (Me.UnidadesDeArqBrutoField.Equals(value) <> True) Then
                    Me.UnidadesDeArqBrutoField = value
                    Me.RaisePropertyChanged("UnidadesDeArqBruto")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously on the thread that calls the setter, after the new value is
        ''' stored, and an exception in a handler propagates out of the setter after the field has
        ''' already changed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters need no null check.
        ''' Being Protected, it also lets derived classes notify for their own members.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Contract for one merchandise line. Cantidad and PesoEnKg are plain Decimal and so always
    ''' carry a value, while ValorMercancia is nullable and can be absent; three arrays and one
    ''' nested object hold further contracts.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CartaPorteMercanciasMercancia20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class CartaPorteMercanciasMercancia20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This store belongs to each instance: copying properties from one merchandise line to
        ''' another does not carry over unknown members unless ExtensionData is copied too.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BienesTranspField As String
        
        ''' <summary>
        ''' Starts at 0 and is always written, so a caller that never sets it sends 0, not an absent
        ''' value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CantidadField As Decimal
        
        ''' <summary>
        ''' This array, like GuiasIdentificacion and Pedimentos, defaults to Nothing, which the
        ''' serializer writes as a nil element, distinct from an empty array written as an element
        ''' with no children.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CantidadTransportaField() As CartaPorteMercanciasMercanciaCantidadTransporta20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ClaveSTCCField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ClaveUnidadField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CveMaterialPeligrosoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescripEmbalajeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescripcionField As String
        
        ''' <summary>
        ''' A single nested object rather than an array; changes made to members of the held object
        ''' raise nothing on this instance, because the setter only sees reference replacement.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DetalleMercanciaField As CartaPorteMercanciasMercanciaDetalleMercancia20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DimensionesField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmbalajeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FraccionArancelariaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GuiasIdentificacionField() As CartaPorteMercanciasMercanciaGuiasIdentificacion20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MaterialPeligrosoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MonedaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PedimentosField() As CartaPorteMercanciasMercanciaPedimentos20R
        
        ''' <summary>
        ''' Plain Decimal like Cantidad: a new instance holds 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PesoEnKgField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UUIDComercioExtField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UnidadField As String
        
        ''' <summary>
        ''' Nullable, so Nothing and 0 stay distinct both in memory and on the wire.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValorMercanciaField As System.Nullable(Of Decimal)
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BienesTransp() As String
            Get
                Return Me.BienesTranspField
            End Get
            Set
                If (Object.ReferenceEquals(Me.BienesTranspField, value) <> True) Then
                    Me.BienesTranspField = value
                    Me.RaisePropertyChanged("BienesTransp")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Cantidad() As Decimal
            Get
                Return Me.CantidadField
            End Get
            Set
                ' Assigning 5 when the field holds 5.000 counts as no change: Equals returns True,
                ' the stored value keeps three decimal places, and no event fires.
                If (Me.CantidadField.Equals(value) <> True) Then
                    Me.CantidadField = value
                    Me.RaisePropertyChanged("Cantidad")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CantidadTransporta() As CartaPorteMercanciasMercanciaCantidadTransporta20R()
            Get
                Return Me.CantidadTransportaField
            End Get
            Set
                ' Replacing the array notifies; appending is impossible in place, so adding a
                ' quantity entry requires building a new array and assigning it, which then raises
                ' PropertyChanged.
                If (Object.ReferenceEquals(Me.CantidadTransportaField, value) <> True) Then
                    Me.CantidadTransportaField = value
                    Me.RaisePropertyChanged("CantidadTransporta")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ClaveSTCC() As String
            Get
                Return Me.ClaveSTCCField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ClaveSTCCField, value) <> True) Then
                    Me.ClaveSTCCField = value
                    Me.RaisePropertyChanged("ClaveSTCC")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ClaveUnidad() As String
            Get
                Return Me.ClaveUnidadField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ClaveUnidadField, value) <> True) Then
                    Me.ClaveUnidadField = value
                    Me.RaisePropertyChanged("ClaveUnidad")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CveMaterialPeligroso() As String
            Get
                Return Me.CveMaterialPeligrosoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CveMaterialPeligrosoField, value) <> True) Then
                    Me.CveMaterialPeligrosoField = value
                    Me.RaisePropertyChanged("CveMaterialPeligroso")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DescripEmbalaje() As String
            Get
                Return Me.DescripEmbalajeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DescripEmbalajeField, value) <> True) Then
                    Me.DescripEmbalajeField = value
                    Me.RaisePropertyChanged("DescripEmbalaje")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Descripcion() As String
            Get
                Return Me.DescripcionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DescripcionField, value) <> True) Then
                    Me.DescripcionField = value
                    Me.RaisePropertyChanged("Descripcion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DetalleMercancia() As CartaPorteMercanciasMercanciaDetalleMercancia20R
            Get
                Return Me.DetalleMercanciaField
            End Get
            Set
                ' Assigning a new object with the same member values still notifies, since only
                ' references are compared; assigning Nothing clears the nested element, which is
                ' then written as nil.
                If (Object.ReferenceEquals(Me.DetalleMercanciaField, value) <> True) Then
                    Me.DetalleMercanciaField = value
                    Me.RaisePropertyChanged("DetalleMercancia")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Dimensiones() As String
            Get
                Return Me.DimensionesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DimensionesField, value) <> True) Then
                    Me.DimensionesField = value
                    Me.RaisePropertyChanged("Dimensiones")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Embalaje() As String
            Get
                Return Me.EmbalajeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmbalajeField, value) <> True) Then
                    Me.EmbalajeField = value
                    Me.RaisePropertyChanged("Embalaje")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FraccionArancelaria() As String
            Get
                Return Me.FraccionArancelariaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FraccionArancelariaField, value) <> True) Then
                    Me.FraccionArancelariaField = value
                    Me.RaisePropertyChanged("FraccionArancelaria")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GuiasIdentificacion() As CartaPorteMercanciasMercanciaGuiasIdentificacion20R()
            Get
                Return Me.GuiasIdentificacionField
            End Get
            Set
                ' Same reference rule as the other arrays in this class: ReDim Preserve produces a
                ' new array, so it must be followed by assignment through this property for
                ' listeners to hear about it.
                If (Object.ReferenceEquals(Me.GuiasIdentificacionField, value) <> True) Then
                    Me.GuiasIdentificacionField = value
                    Me.RaisePropertyChanged("GuiasIdentificacion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MaterialPeligroso() As String
            Get
                Return Me.MaterialPeligrosoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MaterialPeligrosoField, value) <> True) Then
                    Me.MaterialPeligrosoField = value
                    Me.RaisePropertyChanged("MaterialPeligroso")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Moneda() As String
            Get
                Return Me.MonedaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MonedaField, value) <> True) Then
                    Me.MonedaField = value
                    Me.RaisePropertyChanged("Moneda")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Pedimentos() As CartaPorteMercanciasMercanciaPedimentos20R()
            Get
                Return Me.PedimentosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PedimentosField, value) <> True) Then
                    Me.PedimentosField = value
                    Me.RaisePropertyChanged("Pedimentos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PesoEnKg() As Decimal
            Get
                Return Me.PesoEnKgField
            End Get
            Set
                ' On a new instance, assigning 0 is a no-op; assigning 12.5 stores it and raises
                ' PropertyChanged with the name PesoEnKg.
                If (Me.PesoEnKgField.Equals(value) <> True) Then
                    Me.PesoEnKgField = value
                    Me.RaisePropertyChanged("PesoEnKg")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UUIDComercioExt() As String
            Get
                Return Me.UUIDComercioExtField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UUIDComercioExtField, value) <> True) Then
                    Me.UUIDComercioExtField = value
                    Me.RaisePropertyChanged("UUIDComercioExt")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Unidad() As String
            Get
                Return Me.UnidadField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UnidadField, value) <> True) Then
                    Me.UnidadField = value
                    Me.RaisePropertyChanged("Unidad")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ValorMercancia() As System.Nullable(Of Decimal)
            Get
                Return Me.ValorMercanciaField
            End Get
            Set
                ' Assigning 0 when the field is Nothing counts as a change, because a value
                ' without HasValue never equals one with it, so 0 is stored, the event fires, and
                ' 0 is then written instead of nil.
                If (Me.ValorMercanciaField.Equals(value) <> True) Then
                    Me.ValorMercanciaField = value
                    Me.RaisePropertyChanged("ValorMercancia")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each class has its own event; subscribing on a merchandise line does not observe changes
        ''' inside its arrays or its DetalleMercancia object.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A new PropertyChangedEventArgs is allocated for every change, carrying only the
            ' member name; listeners must read the property to get the value.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Smallest of the three contracts: two strings and one Integer, with the same extension and
    ''' notification handling as the others.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CartaPorteMercanciasAutotransporteIdentificacionVehicular20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class CartaPorteMercanciasAutotransporteIdentificacionVehicular20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' A plain Integer, unlike AnioEmbarcacion in the maritime contract, so it cannot be
        ''' absent: a new instance serializes 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AnioModeloVMField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ConfigVehicularField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PlacaVMField As String
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AnioModeloVM() As Integer
            Get
                Return Me.AnioModeloVMField
            End Get
            Set
                ' Integer.Equals is exact value equality, so assigning 0 to a new instance raises
                ' nothing, while any other number stores it and notifies.
                If (Me.AnioModeloVMField.Equals(value) <> True) Then
                    Me.AnioModeloVMField = value
                    Me.RaisePropertyChanged("AnioModeloVM")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ConfigVehicular() As String
            Get
                Return Me.ConfigVehicularField
            End Get
            Set
                ' Reference comparison again: a ConfigVehicular string read from input and one
                ' typed as a literal with the same text are usually different instances, so the
                ' setter stores and notifies.
                If (Object.ReferenceEquals(Me.ConfigVehicularField, value) <> True) Then
                    Me.ConfigVehicularField = value
                    Me.RaisePropertyChanged("ConfigVehicular")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PlacaVM() As String
            Get
                Return Me.PlacaVMField
            End Get
            Set
                ' Nothing over Nothing is the only null case that stays silent; Nothing replacing
                ' a value, or a value replacing Nothing, always notifies.
                If (Object.ReferenceEquals(Me.PlacaVMField, value) <> True) Then
                    Me.PlacaVMField = value
                    Me.RaisePropertyChanged("PlacaVM")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers attached here see each changed member separately; there is no batching, so
        ''' setting all three members produces up to three events.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Unchanged assignments never reach this method, because every setter filters them out
        ''' before calling it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
