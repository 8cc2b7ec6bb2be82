' Defines nested, serializable data contracts for a payment record that the DataContractSerializer
' exchanges with a service. A PagosPago20R holds an array of PagosPagoDoctoRelacionado20R. Each of
' those may hold one PagosPagoDoctoRelacionadoImpuestosDR20R, which in turn holds the
' RetencionesDR and TrasladosDR arrays. Every class keeps its values in private fields and exposes
' them through DataMember properties. A setter raises PropertyChanged only when the new value
' differs from the stored one: String, array and object members are compared by identity, and
' Decimal members by numeric value. Each class also carries an ExtensionDataObject, so elements
' unknown to the contract survive a read-modify-write round trip.
Namespace srvCR
    
    ''' <summary>
    ''' The explicit Name and Namespace in DataContractAttribute fix the XML element name and
    ''' namespace on the wire. Renaming the VB class or moving it to another VB namespace therefore
    ''' leaves the service contract unchanged, but editing either string stops it from matching the
    ''' other side. No Order is given on any DataMember, so the serializer writes members
    ''' alphabetically, which is the order of the fields below. SerializableAttribute also admits
    ''' the type to formatter-based serialization, which is the path the NonSerialized and
    ''' OptionalField attributes affect.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PagosPago20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class PagosPago20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds incoming XML elements that match no DataMember, so DataContractSerializer can
        ''' write them back out unchanged. It is marked NonSerialized, so formatter-based
        ''' serialization skips it and only the data contract path carries this data.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets formatter-based deserialization accept a stream that lacks this
        ''' field. The field is then left at its default (Nothing for strings, arrays and objects, 0
        ''' for Decimal) instead of the read failing. The same holds for every field marked this way
        ''' in these classes.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CadPagoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CertPagoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CtaBeneficiarioField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CtaOrdenanteField As String
        
        ''' <summary>
        ''' The getter returns this array itself, not a copy, so a caller that changes a slot or an
        ''' element modifies this object's data directly. No PropertyChanged is raised for that,
        ''' because only assigning a different array instance through the setter notifies.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DoctoRelacionadoField() As PagosPagoDoctoRelacionado20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaPagoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormaDePagoPField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MonedaPField As String
        
        ''' <summary>
        ''' Unlike the nullable TipoCambioPField, this Decimal cannot be absent: a new instance
        ''' holds 0. With the default EmitDefaultValue, that 0 is written to the wire even if
        ''' nothing was ever assigned.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MontoField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NomBancoOrdExtField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumOperacionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RfcEmisorCtaBenField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RfcEmisorCtaOrdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SelloPagoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoCadPagoField As String
        
        ''' <summary>
        ''' Nullable so the value can be genuinely missing; when HasValue is False, the serializer
        ''' writes the element as nil rather than as a number.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoCambioPField As System.Nullable(Of Decimal)
        
        ''' <summary>
        ''' The serializer reads and assigns this through IExtensibleDataObject while serializing
        ''' and deserializing. The setter raises no PropertyChanged, and Browsable(false) keeps the
        ''' property out of property grids.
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CadPago() As String
            Get
                Return Me.CadPagoField
            End Get
            Set
                ' ReferenceEquals tests identity, not text. Assigning a different String instance
                ' with the same characters counts as a change and raises PropertyChanged.
                ' Assigning the very same instance, or Nothing over Nothing, does not. Every
                ' String, array and object setter in these classes uses this rule.
                If (Object.ReferenceEquals(Me.CadPagoField, value) <> true) Then
                    Me.CadPagoField = value
                    Me.RaisePropertyChanged("CadPago")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CertPago() As String
            Get
                Return Me.CertPagoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CertPagoField, value) <> true) Then
                    Me.CertPagoField = value
                    Me.RaisePropertyChanged("CertPago")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CtaBeneficiario() As String
            Get
                Return Me.CtaBeneficiarioField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CtaBeneficiarioField, value) <> true) Then
                    Me.CtaBeneficiarioField = value
                    Me.RaisePropertyChanged("CtaBeneficiario")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CtaOrdenante() As String
            Get
                Return Me.CtaOrdenanteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CtaOrdenanteField, value) <> true) Then
                    Me.CtaOrdenanteField = value
                    Me.RaisePropertyChanged("CtaOrdenante")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DoctoRelacionado() As PagosPagoDoctoRelacionado20R()
            Get
                Return Me.DoctoRelacionadoField
            End Get
            Set
                ' The check compares array references only. Assigning a new array with identical
                ' contents notifies, while assigning back the same array after editing its
                ' elements is treated as no change.
                If (Object.ReferenceEquals(Me.DoctoRelacionadoField, value) <> true) Then
                    Me.DoctoRelacionadoField = value
                    Me.RaisePropertyChanged("DoctoRelacionado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FechaPago() As String
            Get
                Return Me.FechaPagoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FechaPagoField, value) <> true) Then
                    Me.FechaPagoField = value
                    Me.RaisePropertyChanged("FechaPago")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FormaDePagoP() As String
            Get
                Return Me.FormaDePagoPField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FormaDePagoPField, value) <> true) Then
                    Me.FormaDePagoPField = value
                    Me.RaisePropertyChanged("FormaDePagoP")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MonedaP() As String
            Get
                Return Me.MonedaPField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MonedaPField, value) <> true) Then
                    Me.MonedaPField = value
                    Me.RaisePropertyChanged("MonedaP")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Monto() As Decimal
            Get
                Return Me.MontoField
            End Get
            Set
                ' Decimal.Equals compares numeric value and ignores scale. With MontoField = 1.0D,
                ' assigning 1.00D is found equal, so the field keeps 1.0 and no event fires.
                ' Assigning 1.5D differs, so the field is replaced and "Monto" is announced.
                If (Me.MontoField.Equals(value) <> true) Then
                    Me.MontoField = value
                    Me.RaisePropertyChanged("Monto")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NomBancoOrdExt() As String
            Get
                Return Me.NomBancoOrdExtField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NomBancoOrdExtField, value) <> true) Then
                    Me.NomBancoOrdExtField = value
                    Me.RaisePropertyChanged("NomBancoOrdExt")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumOperacion() As String
            Get
                Return Me.NumOperacionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumOperacionField, value) <> true) Then
                    Me.NumOperacionField = value
                    Me.RaisePropertyChanged("NumOperacion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RfcEmisorCtaBen() As String
            Get
                Return Me.RfcEmisorCtaBenField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RfcEmisorCtaBenField, value) <> true) Then
                    Me.RfcEmisorCtaBenField = value
                    Me.RaisePropertyChanged("RfcEmisorCtaBen")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RfcEmisorCtaOrd() As String
            Get
                Return Me.RfcEmisorCtaOrdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RfcEmisorCtaOrdField, value) <> true) Then
                    Me.RfcEmisorCtaOrdField = value
                    Me.RaisePropertyChanged("RfcEmisorCtaOrd")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SelloPago() As String
            Get
                Return Me.SelloPagoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SelloPagoField, value) <> true) Then
                    Me.SelloPagoField = value
                    Me.RaisePropertyChanged("SelloPago")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoCadPago() As String
            Get
                Return Me.TipoCadPagoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TipoCadPagoField, value) <> true) Then
                    Me.TipoCadPagoField = value
                    Me.RaisePropertyChanged("TipoCadPago")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoCambioP() As System.Nullable(Of Decimal)
            Get
                Return Me.TipoCambioPField
            End Get
            Set
                ' Nullable(Of Decimal).Equals treats two empty values as equal, and an empty value
                ' as different from any number. With the field empty, assigning Nothing raises
                ' nothing, while assigning 0D fills it and raises "TipoCambioP". With the field at
                ' 2.5D, assigning 2.50D is equal and is ignored.
                If (Me.TipoCambioPField.Equals(value) <> true) Then
                    Me.TipoCambioPField = value
                    Me.RaisePropertyChanged("TipoCambioP")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously inside the setter, after the new value has been stored, so a
        ''' handler reading the property sees the new value. An exception thrown by a handler leaves
        ''' the setter even though the field has already changed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so derived types can announce their own properties through the same event.
        ''' RaiseEvent does nothing when no handler is attached, so setters call this without a null
        ''' check. The name passed must match the property name exactly, because
        ''' INotifyPropertyChanged listeners compare names as strings.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Element type of PagosPago20R.DoctoRelacionado; each instance may carry one
    ''' PagosPagoDoctoRelacionadoImpuestosDR20R in ImpuestosDR. The wire-name, member-order and
    ''' change-notification rules of PagosPago20R apply here unchanged.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PagosPagoDoctoRelacionado20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class PagosPagoDoctoRelacionado20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' EquivalenciaDR and ImpPagado are nullable and can be sent as nil. ImpSaldoAnt and
        ''' ImpSaldoInsoluto are plain Decimal and always serialize a number, which is 0 if never
        ''' set.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EquivalenciaDRField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FolioField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IdDocumentoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImpPagadoField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImpSaldoAntField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImpSaldoInsolutoField As Decimal
        
        ''' <summary>
        ''' A single nested object, not an array, which stays Nothing until assigned. Changes made
        ''' inside it raise PropertyChanged on that object only, because this class never subscribes
        ''' to its event.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImpuestosDRField As PagosPagoDoctoRelacionadoImpuestosDR20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MonedaDRField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumParcialidadField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ObjetoImpDRField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SerieField As String
        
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
        Public Property EquivalenciaDR() As System.Nullable(Of Decimal)
            Get
                Return Me.EquivalenciaDRField
            End Get
            Set
                ' Same nullable comparison as TipoCambioP. Setting Nothing over Nothing, or
                ' 0.160000D over 0.16D, is ignored, while switching between Nothing and any number
                ' notifies.
                If (Me.EquivalenciaDRField.Equals(value) <> true) Then
                    Me.EquivalenciaDRField = value
                    Me.RaisePropertyChanged("EquivalenciaDR")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Folio() As String
            Get
                Return Me.FolioField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FolioField, value) <> true) Then
                    Me.FolioField = value
                    Me.RaisePropertyChanged("Folio")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IdDocumento() As String
            Get
                Return Me.IdDocumentoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IdDocumentoField, value) <> true) Then
                    Me.IdDocumentoField = value
                    Me.RaisePropertyChanged("IdDocumento")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ImpPagado() As System.Nullable(Of Decimal)
            Get
                Return Me.ImpPagadoField
            End Get
            Set
                If (Me.ImpPagadoField.Equals(value) <> true) Then
                    Me.ImpPagadoField = value
                    Me.RaisePropertyChanged("ImpPagado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ImpSaldoAnt() As Decimal
            Get
                Return Me.ImpSaldoAntField
            End Get
            Set
                ' On a fresh instance the field already holds 0, so assigning 0D raises nothing. A
                ' listener waiting for an initial zero to be announced will not receive it.
                If (Me.ImpSaldoAntField.Equals(value) <> true) Then
                    Me.ImpSaldoAntField = value
                    Me.RaisePropertyChanged("ImpSaldoAnt")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ImpSaldoInsoluto() As Decimal
            Get
                Return Me.ImpSaldoInsolutoField
            End Get
            Set
                If (Me.ImpSaldoInsolutoField.Equals(value) <> true) Then
                    Me.ImpSaldoInsolutoField = value
                    Me.RaisePropertyChanged("ImpSaldoInsoluto")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ImpuestosDR() As PagosPagoDoctoRelacionadoImpuestosDR20R
            Get
                Return Me.ImpuestosDRField
            End Get
            Set
                ' Replacing ImpuestosDR with another instance notifies even if both hold the same
                ' arrays. Setting it to Nothing over an existing object notifies as well.
                If (Object.ReferenceEquals(Me.ImpuestosDRField, value) <> true) Then
                    Me.ImpuestosDRField = value
                    Me.RaisePropertyChanged("ImpuestosDR")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MonedaDR() As String
            Get
                Return Me.MonedaDRField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MonedaDRField, value) <> true) Then
                    Me.MonedaDRField = value
                    Me.RaisePropertyChanged("MonedaDR")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumParcialidad() As String
            Get
                Return Me.NumParcialidadField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumParcialidadField, value) <> true) Then
                    Me.NumParcialidadField = value
                    Me.RaisePropertyChanged("NumParcialidad")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ObjetoImpDR() As String
            Get
                Return Me.ObjetoImpDRField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ObjetoImpDRField, value) <> true) Then
                    Me.ObjetoImpDRField = value
                    Me.RaisePropertyChanged("ObjetoImpDR")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Serie() As String
            Get
                Return Me.SerieField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SerieField, value) <> true) Then
                    Me.SerieField = value
                    Me.RaisePropertyChanged("Serie")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each class declares its own event, so a handler attached to a PagosPago20R hears nothing
        ''' from the documents or tax entries it contains. Listeners that need nested changes must
        ''' subscribe to each nested instance separately.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Called only from setters whose comparison found a difference, and always after the field
        ''' has been assigned.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Groups the tax entries of one related document into two independent arrays, either of which
    ''' may be Nothing or empty. Nothing here checks that they agree with each other or with the
    ''' document's amounts.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PagosPagoDoctoRelacionadoImpuestosDR20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class PagosPagoDoctoRelacionadoImpuestosDR20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Replacing this array notifies, but writing into an index of the current array does not.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RetencionesDRField() As PagosPagoDoctoRelacionadoImpuestosDRRetencionDR20R
        
        ''' <summary>
        ''' Kept in its own field and DataMember, so RetencionesDR and TrasladosDR serialize as
        ''' separate elements that can be present or absent independently.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TrasladosDRField() As PagosPagoDoctoRelacionadoImpuestosDRTrasladoDR20R
        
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
        Public Property RetencionesDR() As PagosPagoDoctoRelacionadoImpuestosDRRetencionDR20R()
            Get
                Return Me.RetencionesDRField
            End Get
            Set
                ' The comparison is by reference, so passing back the array obtained from the
                ' getter after editing it is seen as no change and raises nothing. Assign a new
                ' array to force a notification.
                If (Object.ReferenceEquals(Me.RetencionesDRField, value) <> true) Then
                    Me.RetencionesDRField = value
                    Me.RaisePropertyChanged("RetencionesDR")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TrasladosDR() As PagosPagoDoctoRelacionadoImpuestosDRTrasladoDR20R()
            Get
                Return Me.TrasladosDRField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TrasladosDRField, value) <> true) Then
                    Me.TrasladosDRField = value
                    Me.RaisePropertyChanged("TrasladosDR")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Element type of PagosPagoDoctoRelacionadoImpuestosDR20R.RetencionesDR, with three Decimal
    ''' and two String members. The Decimals default to 0 and cannot express a missing value, unlike
    ''' the nullable members of the other classes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PagosPagoDoctoRelacionadoImpuestosDRRetencionDR20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class PagosPagoDoctoRelacionadoImpuestosDRRetencionDR20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BaseDRField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImporteDRField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImpuestoDRField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TasaOCuotaDRField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoFactorDRField As String
        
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
        Public Property BaseDR() As Decimal
            Get
                Return Me.BaseDRField
            End Get
            Set
                ' Compared by value: with BaseDRField = 100D, setting 100.00D is ignored and the
                ' field keeps 100. Nothing in this class ties BaseDR, TasaOCuotaDR and ImporteDR
                ' together, so ImporteDR is not recomputed when the other two change.
                If (Me.BaseDRField.Equals(value) <> true) Then
                    Me.BaseDRField = value
                    Me.RaisePropertyChanged("BaseDR")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ImporteDR() As Decimal
            Get
                Return Me.ImporteDRField
            End Get
            Set
                If (Me.ImporteDRField.Equals(value) <> true) Then
                    Me.ImporteDRField = value
                    Me.RaisePropertyChanged("ImporteDR")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ImpuestoDR() As String
            Get
                Return Me.ImpuestoDRField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ImpuestoDRField, value) <> true) Then
                    Me.ImpuestoDRField = value
                    Me.RaisePropertyChanged("ImpuestoDR")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TasaOCuotaDR() As Decimal
            Get
                Return Me.TasaOCuotaDRField
            End Get
            Set
                ' The value is stored exactly as given, with no rounding applied here. For this
                ' check, 0.160000D and 0.16D are equal, so the first value assigned keeps its
                ' scale.
                If (Me.TasaOCuotaDRField.Equals(value) <> true) Then
                    Me.TasaOCuotaDRField = value
                    Me.RaisePropertyChanged("TasaOCuotaDR")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoFactorDR() As String
            Get
                Return Me.TipoFactorDRField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TipoFactorDRField, value) <> true) Then
                    Me.TipoFactorDRField = value
                    Me.RaisePropertyChanged("TipoFactorDR")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same pattern as the other classes. No handlers means no effect, and the event argument
        ''' carries only the property name, never the old or new value, so listeners must read the
        ''' property to learn the new value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
