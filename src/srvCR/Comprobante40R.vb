Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace srvCR
    
    ''' <summary>
    ''' The contract Name and Namespace must match what the service sends exactly. If either
    ''' changes, the serializer no longer recognises the incoming element, and the members come back
    ''' empty.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Comprobante40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios")>  _
    Public Class Comprobante40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds elements the service sends that this contract does not declare, so they can be
        ''' written back unchanged. It is excluded from Serializable-style serialization, so that
        ''' path drops them.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets Serializable-style deserialization accept a stream where this field
        ''' is missing, leaving its default. Every field here carries it, so none of them is
        ''' required on that path.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddendaField As AddendaCFD40R
        
        ''' <summary>
        ''' Backing field for Aerolineas. On the Serializable path the stream records fields under
        ''' their own names, so renaming this field breaks reading streams written before the
        ''' rename. Renaming the property would not affect that path.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AerolineasField As AerolineasR
        
        ''' <summary>
        ''' Within this class only the CFDIRegistroFiscal property touches this field. The
        ''' data-contract serializer goes through that property, not the field, so OptionalField
        ''' here has no effect on service calls.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CFDIRegistroFiscalField As CFDIRegistroFiscalR
        
        ''' <summary>
        ''' Holds one object, not an array, so an invoice carries at most one of this complement.
        ''' Assigning another instance replaces it outright rather than adding to it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CartaPorte20Field As CartaPorte20R
        
        ''' <summary>
        ''' No member of this class checks this complement against Conceptos or the totals, so
        ''' assigning it never validates or changes any other field.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CertificadoDestruccionField As CertificadoDestruccionR
        
        ''' <summary>
        ''' Nothing and an empty array are different states, and both can arrive. Check for Nothing
        ''' before reading Length or iterating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CfdiRelacionadosField() As CfdiRelacionados40R
        
        ''' <summary>
        ''' Starts as Nothing, so calling a String method such as Trim on it before a value is
        ''' assigned throws NullReferenceException.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ClaveCFDIField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ComercioExteriorField As ComercioExterior11R
        
        ''' <summary>
        ''' Line items can come back as Nothing as well as empty, so loops over them must guard
        ''' against Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ConceptosField() As Concepto40R
        
        ''' <summary>
        ''' No length or format check is applied when this is set or read. Whatever text arrives or
        ''' is assigned is stored as is.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CondicionesDePagoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ConfirmacionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ConsumoDeCombustibles11Field As ConsumoDeCombustibles11R
        
        ''' <summary>
        ''' Reading Descuento.GetValueOrDefault() folds an unsent discount into 0, which loses the
        ''' distinction this Nullable keeps between absent and zero.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescuentoField As Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DivisasField As DivisaR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DonatariasField As DonatariasR
        
        ''' <summary>
        ''' A response without this element leaves the field Nothing rather than an empty object,
        ''' because the serializer sets only the members it actually reads.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmisorField As Emisor40R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstadoDeCuentaCombustible12Field As EstadoDeCuentaCombustible12R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ExportacionField As String
        
        ''' <summary>
        ''' Nothing means the date was not sent. Check HasValue before formatting or comparing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaField As Nullable(Of Date)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FolioField As String
        
        ''' <summary>
        ''' FormaPago and MetodoPago are stored independently. Nothing here enforces any pairing
        ''' between them, and setting one never touches the other.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormaPagoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GastosHidrocarburosField As GastosHidrocarburosR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private INEField As INER
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InformacionGlobalField As InformacionGlobal40R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IngresosHidrocarburosField As IngresosHidrocarburosR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IntegranteCoordinadoField As IntegranteCoordinadoR
        
        ''' <summary>
        ''' Despite the plural property name, this holds a single LeyendaFiscalR, not an array, so
        ''' only one such object can be attached.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LeyendasFiscalesField As LeyendaFiscalR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LugarExpedicionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetodoPagoField As String
        
        ''' <summary>
        ''' Moneda and TipoCambio are stored separately. Changing the currency neither clears nor
        ''' recomputes the rate, so an old rate can remain beside a new currency.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MonedaField As String
        
        ''' <summary>
        ''' An array, so one invoice may carry several payroll complements, or none as Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NominaField() As Nomina12R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NotariosPublicosField As NotariosPublicosR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ObrasArteAntiguedadesField As ObrasArteAntiguedadesR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PagoEnEspecieField As PagoEnEspecieR
        
        ''' <summary>
        ''' A single object, while CfdiRelacionados, Conceptos and Nomina are arrays. Its setter
        ''' compares by reference in the same way those array setters do.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PagosField As Pagos20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ParcialesconstruccionField As ParcialesConstruccionR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceptorField As Receptor40R
        
        ''' <summary>
        ''' Starts as Nothing and is stored exactly as assigned, with no trimming or normalising of
        ''' the text.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReferenciaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RenovacionYSustitucionVehiculosField As RenovacionYSustitucionVehiculosR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SPEIField As SPEIR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SerieField As String
        
        ''' <summary>
        ''' Unlike Descuento and TipoCambio, this is not nullable. An absent element reads as 0, so
        ''' a missing subtotal cannot be told apart from a zero one.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SubTotalField As Decimal
        
        ''' <summary>
        ''' Nothing means the exchange rate was not sent. Check HasValue before reading Value, or an
        ''' InvalidOperationException is thrown.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoCambioField As Nullable(Of Decimal)
        
        ''' <summary>
        ''' Also non-nullable, so an absent total deserializes as 0, the same as a real zero total.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TotalField As Decimal
        
        ''' <summary>
        ''' A single-object complement. As with every reference-typed member here, reading its
        ''' members after a response needs a Nothing check first.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TuristaPasajeroExtranjeroField As TuristaPasajeroExtranjeroR
        
        ''' <summary>
        ''' Starts as Nothing and stays Nothing when the response omits the element, since no
        ''' constructor or setter here supplies a default.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValesDeDespensaField As ValesDeDespensaR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VehiculoUsadoField As VehiculoUsadoR
        
        ''' <summary>
        ''' Hidden from property grids and designers because it is opaque round-trip data, not an
        ''' invoice value.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' Returns the stored object itself. The serializer reads it back when writing so
                ' that the unknown elements it collected are emitted again.
                Return Me.extensionDataField
            End Get
            Set
                ' Unlike every other setter in this class, this one raises no PropertyChanged
                ' event, so replacing the round-trip data is invisible to listeners.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Name given, the wire element name is the property name exactly as spelled, case
        ''' included. Renaming a property, Parcialesconstruccion among them, silently stops that
        ''' value from being read.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Addenda() As AddendaCFD40R
            Get
                ' Returns the stored reference, not a copy, so a caller who changes members of the
                ' returned object edits this invoice in place without any event.
                Return Me.AddendaField
            End Get
            Set
                ' Reference types are compared by identity, not content. Assigning the same object
                ' raises nothing, and changing members inside that object never raises this event.
                ' A different object with equal content does raise it.
                If (Object.ReferenceEquals(Me.AddendaField, value) <> true) Then
                    ' The field is stored before the event is raised, so a handler that reads
                    ' Addenda during the notification already sees the new value.
                    Me.AddendaField = value
                    ' The name is passed as a literal. If the property is renamed and this text is
                    ' not, listeners keep watching the old name and bindings stop refreshing.
                    Me.RaisePropertyChanged("Addenda")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' No Order is set on any DataMember here, so the serializer writes and expects members in
        ''' ordinal alphabetical order. Aerolineas follows Addenda because d sorts before e.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Aerolineas() As AerolineasR
            Get
                Return Me.AerolineasField
            End Get
            Set
                ' Assigning Nothing on a fresh object raises no event, because both sides are
                ' Nothing and ReferenceEquals returns True.
                If (Object.ReferenceEquals(Me.AerolineasField, value) <> true) Then
                    Me.AerolineasField = value
                    Me.RaisePropertyChanged("Aerolineas")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Ordinal order compares character codes, so CFDIRegistroFiscal comes before CartaPorte20:
        ''' upper-case F sorts ahead of lower-case a. An element that arrives out of this order is
        ''' not assigned to its member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CFDIRegistroFiscal() As CFDIRegistroFiscalR
            Get
                Return Me.CFDIRegistroFiscalField
            End Get
            Set
                ' An object read again from identical XML is still a different reference. Copying
                ' such a value into an existing invoice therefore raises the event even when
                ' nothing visible changed.
                If (Object.ReferenceEquals(Me.CFDIRegistroFiscalField, value) <> true) Then
                    Me.CFDIRegistroFiscalField = value
                    Me.RaisePropertyChanged("CFDIRegistroFiscal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CartaPorte20() As CartaPorte20R
            Get
                Return Me.CartaPorte20Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.CartaPorte20Field, value) <> true) Then
                    Me.CartaPorte20Field = value
                    Me.RaisePropertyChanged("CartaPorte20")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CertificadoDestruccion() As CertificadoDestruccionR
            Get
                Return Me.CertificadoDestruccionField
            End Get
            Set
                ' Setting Nothing over a stored object passes the check and raises the event, so
                ' listeners must cope with reading Nothing back from the property.
                If (Object.ReferenceEquals(Me.CertificadoDestruccionField, value) <> true) Then
                    Me.CertificadoDestruccionField = value
                    Me.RaisePropertyChanged("CertificadoDestruccion")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' CfdiRelacionados sorts after CertificadoDestruccion because, at the second letter, e
        ''' comes before f.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CfdiRelacionados() As CfdiRelacionados40R()
            Get
                ' Returns the array itself, not a copy, so a caller that writes into one of its
                ' slots changes this invoice without raising PropertyChanged.
                Return Me.CfdiRelacionadosField
            End Get
            Set
                ' An empty array and Nothing are different references, so switching from one to
                ' the other raises the event. Two distinct empty arrays also count as a change.
                If (Object.ReferenceEquals(Me.CfdiRelacionadosField, value) <> true) Then
                    Me.CfdiRelacionadosField = value
                    Me.RaisePropertyChanged("CfdiRelacionados")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' ClaveCFDI follows CfdiRelacionados in the wire order since f sorts before l at the
        ''' second letter.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ClaveCFDI() As String
            Get
                ' Returns Nothing when the element was not sent. No default text is substituted on
                ' read.
                Return Me.ClaveCFDIField
            End Get
            Set
                ' A string with the same text but from a different instance still counts as a
                ' change and raises the event. Listeners must tolerate notifications where the
                ' text did not change.
                If (Object.ReferenceEquals(Me.ClaveCFDIField, value) <> true) Then
                    Me.ClaveCFDIField = value
                    Me.RaisePropertyChanged("ClaveCFDI")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' ComercioExterior follows ClaveCFDI because l sorts before o, and precedes Conceptos
        ''' because m sorts before n at the third letter.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ComercioExterior() As ComercioExterior11R
            Get
                Return Me.ComercioExteriorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ComercioExteriorField, value) <> true) Then
                    Me.ComercioExteriorField = value
                    Me.RaisePropertyChanged("ComercioExterior")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Conceptos() As Concepto40R()
            Get
                Return Me.ConceptosField
            End Get
            Set
                ' Only replacing the whole array is detected. Writing a new element into the
                ' existing array raises no event, so listeners must be handed a new array.
                If (Object.ReferenceEquals(Me.ConceptosField, value) <> true) Then
                    Me.ConceptosField = value
                    ' Raised only after the new array is stored, so a handler that recounts the
                    ' line items sees the new count.
                    Me.RaisePropertyChanged("Conceptos")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue is left at its default of true, so an unset string is still written, as
        ''' a nil element, when this object is sent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CondicionesDePago() As String
            Get
                Return Me.CondicionesDePagoField
            End Get
            Set
                ' Assigning the same string literal twice raises the event only once, because .NET
                ' interns literals and the second assignment is the same instance.
                If (Object.ReferenceEquals(Me.CondicionesDePagoField, value) <> true) Then
                    Me.CondicionesDePagoField = value
                    Me.RaisePropertyChanged("CondicionesDePago")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Confirmacion() As String
            Get
                Return Me.ConfirmacionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ConfirmacionField, value) <> true) Then
                    Me.ConfirmacionField = value
                    Me.RaisePropertyChanged("Confirmacion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ConsumoDeCombustibles11() As ConsumoDeCombustibles11R
            Get
                Return Me.ConsumoDeCombustibles11Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.ConsumoDeCombustibles11Field, value) <> true) Then
                    Me.ConsumoDeCombustibles11Field = value
                    Me.RaisePropertyChanged("ConsumoDeCombustibles11")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Descuento follows ConsumoDeCombustibles11 in wire order because C sorts before D, and
        ''' precedes Divisas because e sorts before i.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Descuento() As Nullable(Of Decimal)
            Get
                Return Me.DescuentoField
            End Get
            Set
                ' Nullable.Equals treats two Nothing values as equal and otherwise compares the
                ' values. Clearing an already empty discount raises nothing.
                If (Me.DescuentoField.Equals(value) <> true) Then
                    ' On a fresh object, assigning 0 turns Nothing into 0. Equals returns False,
                    ' so the value is stored and the event fires. Assigning Nothing again
                    ' afterwards also fires, but assigning Nothing to a fresh object does not.
                    Me.DescuentoField = value
                    Me.RaisePropertyChanged("Descuento")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Divisas() As DivisaR
            Get
                Return Me.DivisasField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DivisasField, value) <> true) Then
                    Me.DivisasField = value
                    Me.RaisePropertyChanged("Divisas")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Donatarias() As DonatariasR
            Get
                Return Me.DonatariasField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DonatariasField, value) <> true) Then
                    Me.DonatariasField = value
                    Me.RaisePropertyChanged("Donatarias")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Reading Emisor members straight after a call needs a Nothing check, since an omitted
        ''' element leaves this property unset rather than empty.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Emisor() As Emisor40R
            Get
                Return Me.EmisorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmisorField, value) <> true) Then
                    Me.EmisorField = value
                    Me.RaisePropertyChanged("Emisor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EstadoDeCuentaCombustible12() As EstadoDeCuentaCombustible12R
            Get
                Return Me.EstadoDeCuentaCombustible12Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.EstadoDeCuentaCombustible12Field, value) <> true) Then
                    Me.EstadoDeCuentaCombustible12Field = value
                    Me.RaisePropertyChanged("EstadoDeCuentaCombustible12")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Exportacion() As String
            Get
                Return Me.ExportacionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ExportacionField, value) <> true) Then
                    Me.ExportacionField = value
                    Me.RaisePropertyChanged("Exportacion")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Fecha follows Exportacion and precedes Folio and FormaPago in the ordinal order used on
        ''' the wire.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Fecha() As Nullable(Of Date)
            Get
                Return Me.FechaField
            End Get
            Set
                ' The comparison reaches Date equality, which compares ticks only. Assigning the
                ' same moment with a different DateTimeKind raises no event and keeps the stored
                ' Kind; for example, stored 10:00 Local stays Local when 10:00 Utc with equal
                ' ticks is assigned.
                If (Me.FechaField.Equals(value) <> true) Then
                    Me.FechaField = value
                    Me.RaisePropertyChanged("Fecha")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Folio precedes FormaPago because l sorts before r at the third letter.
        ''' </summary>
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
        Public Property FormaPago() As String
            Get
                Return Me.FormaPagoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FormaPagoField, value) <> true) Then
                    Me.FormaPagoField = value
                    Me.RaisePropertyChanged("FormaPago")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GastosHidrocarburos() As GastosHidrocarburosR
            Get
                Return Me.GastosHidrocarburosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.GastosHidrocarburosField, value) <> true) Then
                    Me.GastosHidrocarburosField = value
                    Me.RaisePropertyChanged("GastosHidrocarburos")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' INE sorts ahead of InformacionGlobal, IngresosHidrocarburos and IntegranteCoordinado
        ''' because upper-case N sorts before lower-case n.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property INE() As INER
            Get
                Return Me.INEField
            End Get
            Set
                If (Object.ReferenceEquals(Me.INEField, value) <> true) Then
                    Me.INEField = value
                    Me.RaisePropertyChanged("INE")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' InformacionGlobal precedes IngresosHidrocarburos since f sorts before g, and
        ''' IngresosHidrocarburos precedes IntegranteCoordinado since g sorts before t.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InformacionGlobal() As InformacionGlobal40R
            Get
                Return Me.InformacionGlobalField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InformacionGlobalField, value) <> true) Then
                    Me.InformacionGlobalField = value
                    Me.RaisePropertyChanged("InformacionGlobal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IngresosHidrocarburos() As IngresosHidrocarburosR
            Get
                Return Me.IngresosHidrocarburosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IngresosHidrocarburosField, value) <> true) Then
                    Me.IngresosHidrocarburosField = value
                    Me.RaisePropertyChanged("IngresosHidrocarburos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IntegranteCoordinado() As IntegranteCoordinadoR
            Get
                Return Me.IntegranteCoordinadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IntegranteCoordinadoField, value) <> true) Then
                    Me.IntegranteCoordinadoField = value
                    Me.RaisePropertyChanged("IntegranteCoordinado")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Holds one LeyendaFiscalR, so the setter replaces the whole object. There is no way here
        ''' to append a second one.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LeyendasFiscales() As LeyendaFiscalR
            Get
                Return Me.LeyendasFiscalesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LeyendasFiscalesField, value) <> true) Then
                    Me.LeyendasFiscalesField = value
                    Me.RaisePropertyChanged("LeyendasFiscales")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LugarExpedicion() As String
            Get
                Return Me.LugarExpedicionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LugarExpedicionField, value) <> true) Then
                    Me.LugarExpedicionField = value
                    Me.RaisePropertyChanged("LugarExpedicion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MetodoPago() As String
            Get
                Return Me.MetodoPagoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MetodoPagoField, value) <> true) Then
                    Me.MetodoPagoField = value
                    Me.RaisePropertyChanged("MetodoPago")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Moneda() As String
            Get
                Return Me.MonedaField
            End Get
            Set
                ' Only the Moneda event is raised. TipoCambio keeps its value and raises nothing,
                ' so listeners that derive amounts from both must watch both names.
                If (Object.ReferenceEquals(Me.MonedaField, value) <> true) Then
                    Me.MonedaField = value
                    Me.RaisePropertyChanged("Moneda")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Nomina follows Moneda because M sorts before N, and precedes NotariosPublicos because m
        ''' sorts before t at the third letter.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Nomina() As Nomina12R()
            Get
                Return Me.NominaField
            End Get
            Set
                ' Replacing the payroll array with one of a different length raises a single
                ' event. Listeners are not told which items were added or removed.
                If (Object.ReferenceEquals(Me.NominaField, value) <> true) Then
                    Me.NominaField = value
                    Me.RaisePropertyChanged("Nomina")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NotariosPublicos() As NotariosPublicosR
            Get
                Return Me.NotariosPublicosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NotariosPublicosField, value) <> true) Then
                    Me.NotariosPublicosField = value
                    Me.RaisePropertyChanged("NotariosPublicos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ObrasArteAntiguedades() As ObrasArteAntiguedadesR
            Get
                Return Me.ObrasArteAntiguedadesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ObrasArteAntiguedadesField, value) <> true) Then
                    Me.ObrasArteAntiguedadesField = value
                    Me.RaisePropertyChanged("ObrasArteAntiguedades")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PagoEnEspecie() As PagoEnEspecieR
            Get
                Return Me.PagoEnEspecieField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PagoEnEspecieField, value) <> true) Then
                    Me.PagoEnEspecieField = value
                    Me.RaisePropertyChanged("PagoEnEspecie")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Pagos sorts after PagoEnEspecie because upper-case E sorts before lower-case s, and
        ''' before Parcialesconstruccion because g sorts before r.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Pagos() As Pagos20R
            Get
                Return Me.PagosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PagosField, value) <> true) Then
                    Me.PagosField = value
                    Me.RaisePropertyChanged("Pagos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Parcialesconstruccion() As ParcialesConstruccionR
            Get
                Return Me.ParcialesconstruccionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ParcialesconstruccionField, value) <> true) Then
                    Me.ParcialesconstruccionField = value
                    Me.RaisePropertyChanged("Parcialesconstruccion")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Receptor precedes Referencia since c sorts before f, and Referencia precedes
        ''' RenovacionYSustitucionVehiculos since f sorts before n.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Receptor() As Receptor40R
            Get
                Return Me.ReceptorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReceptorField, value) <> true) Then
                    Me.ReceptorField = value
                    Me.RaisePropertyChanged("Receptor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Referencia() As String
            Get
                Return Me.ReferenciaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReferenciaField, value) <> true) Then
                    Me.ReferenciaField = value
                    Me.RaisePropertyChanged("Referencia")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RenovacionYSustitucionVehiculos() As RenovacionYSustitucionVehiculosR
            Get
                Return Me.RenovacionYSustitucionVehiculosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RenovacionYSustitucionVehiculosField, value) <> true) Then
                    Me.RenovacionYSustitucionVehiculosField = value
                    Me.RaisePropertyChanged("RenovacionYSustitucionVehiculos")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' SPEI precedes Serie because upper-case P sorts before lower-case e. Serie in turn
        ''' precedes SubTotal because e sorts before u.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SPEI() As SPEIR
            Get
                Return Me.SPEIField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SPEIField, value) <> true) Then
                    Me.SPEIField = value
                    Me.RaisePropertyChanged("SPEI")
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
        ''' A zero subtotal is always written, since a Decimal has no Nothing state and
        ''' EmitDefaultValue stays true.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SubTotal() As Decimal
            Get
                Return Me.SubTotalField
            End Get
            Set
                ' Decimal.Equals ignores scale, so assigning 1.00 over a stored 1.0 counts as no
                ' change: no event is raised and the field keeps 1.0. Any code that formats this
                ' value by its scale sees the old one.
                If (Me.SubTotalField.Equals(value) <> true) Then
                    ' On a fresh object the field is already 0, so assigning 0 stores nothing and
                    ' raises no event, while assigning 0.5 stores it and raises one.
                    Me.SubTotalField = value
                    Me.RaisePropertyChanged("SubTotal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoCambio() As Nullable(Of Decimal)
            Get
                Return Me.TipoCambioField
            End Get
            Set
                ' As with SubTotal, 1 over a stored 1.0 counts as equal because the comparison
                ' reaches Decimal equality. Assigning Nothing over a stored rate does raise the
                ' event.
                If (Me.TipoCambioField.Equals(value) <> true) Then
                    Me.TipoCambioField = value
                    Me.RaisePropertyChanged("TipoCambio")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Total follows TipoCambio since i sorts before o, and precedes TuristaPasajeroExtranjero
        ''' since o sorts before u.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Total() As Decimal
            Get
                Return Me.TotalField
            End Get
            Set
                ' Nothing here recomputes Total or checks it against SubTotal, Descuento or
                ' Conceptos. Each value is stored exactly as assigned.
                If (Me.TotalField.Equals(value) <> true) Then
                    Me.TotalField = value
                    Me.RaisePropertyChanged("Total")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TuristaPasajeroExtranjero() As TuristaPasajeroExtranjeroR
            Get
                Return Me.TuristaPasajeroExtranjeroField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TuristaPasajeroExtranjeroField, value) <> true) Then
                    Me.TuristaPasajeroExtranjeroField = value
                    Me.RaisePropertyChanged("TuristaPasajeroExtranjero")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ValesDeDespensa() As ValesDeDespensaR
            Get
                Return Me.ValesDeDespensaField
            End Get
            Set
                ' Same reference rule as the other complements: only a different object, or
                ' Nothing over an object, raises the event.
                If (Object.ReferenceEquals(Me.ValesDeDespensaField, value) <> true) Then
                    Me.ValesDeDespensaField = value
                    Me.RaisePropertyChanged("ValesDeDespensa")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Last member in ordinal order. The serializer uses that order, not declaration order, so
        ''' moving properties around in this class does not change the wire layout.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VehiculoUsado() As VehiculoUsadoR
            Get
                Return Me.VehiculoUsadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.VehiculoUsadoField, value) <> true) Then
                    Me.VehiculoUsadoField = value
                    ' The last setter in the class. Like the others, it passes its own property
                    ' name, so a handler can tell which member changed.
                    Me.RaisePropertyChanged("VehiculoUsado")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The serializer fills members through these property setters, so a handler attached
        ''' before deserialization would fire once per member read.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' VB RaiseEvent does nothing when there are no handlers, so setters may call this on a
        ''' fresh object. The event runs on the caller's thread, so UI handlers must marshal back
        ''' themselves when setters run on a service or worker thread.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Each call builds a new PropertyChangedEventArgs carrying the given name. Handlers
            ' that compare names must match each setter's spelling exactly, case included.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
