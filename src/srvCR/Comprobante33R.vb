' Holds one digital tax receipt as a data contract: header values such as series, folio, date,
' amounts and payment codes, the issuer and receiver, the concept lines, and one optional slot per
' complement. A DataContractSerializer exchanges it under the contract name and namespace declared
' on the class. Every public property wraps one private backing field. Its setter stores a new
' value and then calls RaisePropertyChanged, but only when the value counts as different: by
' reference for objects, strings and arrays, and by Equals for the decimal and date values.
' Listeners therefore see each accepted change once, after the field already holds it.
' ExtensionData keeps members of an incoming message that match no property, and no setter
' validates anything, so Nothing and out-of-catalog values are stored as given.
Namespace srvCR

    '''<summary>
    ''' Comprobante Fiscal Digital por Internet. 
    '''</summary>
    <System.Serializable(), _
     System.Runtime.Serialization.DataContractAttribute(Name:="Comprobante33R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute()> _
    Public Class Comprobante33R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' NonSerialized keeps this bag out of the Serializable (runtime formatter) path. It is
        ''' reached only through the ExtensionData property below, which the data-contract
        ''' serializer uses for incoming members that no property claims.
        ''' </summary>
        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' OptionalField, repeated on every backing field, lets a runtime formatter read a stream
        ''' that lacks the field. The field is then left at its type default, Nothing for this
        ''' reference, instead of the read failing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private AddendaField As AddendaCFDR

        <System.Runtime.Serialization.OptionalField()> _
        Private AerolineasField As AerolineasR

        ''' <summary>
        ''' Each complement slot is independent: setting one never clears or checks another, so a
        ''' receipt can hold any mix of them, including none at all.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private CFDIRegistroFiscalField As CFDIRegistroFiscalR

        <System.Runtime.Serialization.OptionalField()> _
        Private CartaPorte20Field As CartaPorte20R

        <System.Runtime.Serialization.OptionalField()> _
        Private CertificadoDestruccionField As CertificadoDestruccionR

        <System.Runtime.Serialization.OptionalField()> _
        Private CfdiRelacionadosField As CfdiRelacionadosR

        ''' <summary>
        ''' Catalog keys such as this one, FormaPago, MetodoPago and Moneda are plain strings; this
        ''' class never checks them against any catalog.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private ClaveCFDIField As String

        <System.Runtime.Serialization.OptionalField()> _
        Private ComercioExteriorField As ComercioExterior11R

        ''' <summary>
        ''' A plain array: the property hands out this same instance. A caller who edits an element
        ''' changes this receipt without any notification, and Nothing and a zero-length array are
        ''' both kept exactly as given.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private ConceptosField() As ConceptoR

        <System.Runtime.Serialization.OptionalField()> _
        Private CondicionesDePagoField As String

        <System.Runtime.Serialization.OptionalField()> _
        Private ConfirmacionField As String

        ''' <summary>
        ''' This field and ConsumoDeCombustibles11Field are separate slots for two versions of one
        ''' complement. Nothing here keeps them exclusive, so both can be set at once and both
        ''' travel in the message.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private ConsumoDeCombustiblesField As ConsumoDeCombustiblesR

        <System.Runtime.Serialization.OptionalField()> _
        Private ConsumoDeCombustibles11Field As ConsumoDeCombustibles11R

        ''' <summary>
        ''' Nullable, so an absent discount (Nothing) stays distinct from an explicit 0. Compare
        ''' SubTotalField and TotalField, where a missing member and a real zero look the same.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private DescuentoField As System.Nullable(Of Decimal)

        <System.Runtime.Serialization.OptionalField()> _
        Private DivisasField As DivisaR

        <System.Runtime.Serialization.OptionalField()> _
        Private DonatariasField As DonatariasR

        <System.Runtime.Serialization.OptionalField()> _
        Private EmisorField As EmisorR

        ''' <summary>
        ''' As with the fuel-consumption pair, the plain and 1.2 account-statement slots are
        ''' independent; setting either leaves the other as it was.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private EstadoDeCuentaCombustibleField As EstadoDeCuentaCombustibleR

        <System.Runtime.Serialization.OptionalField()> _
        Private EstadoDeCuentaCombustible12Field As EstadoDeCuentaCombustible12R

        ''' <summary>
        ''' Nullable, so a receipt with no date yet is Nothing rather than the Date default.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private FechaField As System.Nullable(Of Date)

        <System.Runtime.Serialization.OptionalField()> _
        Private FolioField As String

        <System.Runtime.Serialization.OptionalField()> _
        Private FormaPagoField As String

        <System.Runtime.Serialization.OptionalField()> _
        Private GastosHidrocarburosField As GastosHidrocarburosR

        <System.Runtime.Serialization.OptionalField()> _
        Private INEField As INER

        <System.Runtime.Serialization.OptionalField()> _
        Private IdentificacionRecursoField As IdentificacionDeRecursoR

        <System.Runtime.Serialization.OptionalField()> _
        Private IngresosHidrocarburosField As IngresosHidrocarburosR

        <System.Runtime.Serialization.OptionalField()> _
        Private IntegranteCoordinadoField As IntegranteCoordinadoR

        <System.Runtime.Serialization.OptionalField()> _
        Private LeyendasFiscalesField As LeyendaFiscalR

        ''' <summary>
        ''' Kept as a String, so a postal code with leading zeros survives unchanged, with no
        ''' numeric conversion dropping them.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private LugarExpedicionField As String

        <System.Runtime.Serialization.OptionalField()> _
        Private MetodoPagoField As String

        <System.Runtime.Serialization.OptionalField()> _
        Private MonedaField As String

        ''' <summary>
        ''' An array, so one receipt can carry several payroll complements. Like ConceptosField, it
        ''' is handed out and compared by reference, not copied.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private NominaField() As Nomina12R

        <System.Runtime.Serialization.OptionalField()> _
        Private NotariosPublicosField As NotariosPublicosR

        <System.Runtime.Serialization.OptionalField()> _
        Private ObrasArteAntiguedadesField As ObrasArteAntiguedadesR

        <System.Runtime.Serialization.OptionalField()> _
        Private PagoEnEspecieField As PagoEnEspecieR

        <System.Runtime.Serialization.OptionalField()> _
        Private PagosField As Pagos10R

        <System.Runtime.Serialization.OptionalField()> _
        Private ParcialesconstruccionField As ParcialesConstruccionR

        <System.Runtime.Serialization.OptionalField()> _
        Private ReceptorField As ReceptorR

        <System.Runtime.Serialization.OptionalField()> _
        Private ReferenciaField As String

        <System.Runtime.Serialization.OptionalField()> _
        Private RenovacionYSustitucionVehiculosField As RenovacionYSustitucionVehiculosR

        <System.Runtime.Serialization.OptionalField()> _
        Private SPEIField As SPEIR

        <System.Runtime.Serialization.OptionalField()> _
        Private SerieField As String

        ''' <summary>
        ''' A plain Decimal: a message without this member leaves it at 0, and a reader cannot tell
        ''' that apart from a real zero subtotal.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private SubTotalField As Decimal

        ''' <summary>
        ''' Nullable, so an omitted exchange rate stays Nothing instead of becoming a misleading 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private TipoCambioField As System.Nullable(Of Decimal)

        ''' <summary>
        ''' A plain Decimal like SubTotalField, so absent and zero are indistinguishable after
        ''' deserialization.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()> _
        Private TotalField As Decimal

        <System.Runtime.Serialization.OptionalField()> _
        Private TuristaPasajeroExtranjeroField As TuristaPasajeroExtranjeroR

        <System.Runtime.Serialization.OptionalField()> _
        Private ValesDeDespensaField As ValesDeDespensaR

        <System.Runtime.Serialization.OptionalField()> _
        Private VehiculoUsadoField As VehiculoUsadoR

        ''' <summary>
        ''' Browsable(False) hides this bag from designer property grids. The serializer reaches it
        ''' through IExtensibleDataObject to hold members it could not map, so they can be written
        ''' back out on the next serialization.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)> _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' Stored with no equality check and no PropertyChanged, unlike every other setter
                ' in the class.
                Me.extensionDataField = value
            End Set
        End Property

        '''<summary>
        ''' Addenda del comprobante
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Addenda() As AddendaCFDR
            Get
                ' Returns the held reference itself, so edits made through it to the addenda
                ' object go unseen here and raise no event from this class.
                Return Me.AddendaField
            End Get
            Set(value As AddendaCFDR)
                ' ReferenceEquals makes the test identity, not content. Assigning the instance
                ' already held does nothing, and neither does Nothing over Nothing, but a distinct
                ' object with identical contents is stored and announced.
                If (object.ReferenceEquals(Me.AddendaField, value) <> true) Then
                    Me.AddendaField = value
                    ' Raised after the field is updated, so a handler that reads Addenda sees the
                    ' new value. The literal must match the property name exactly, or bindings
                    ' listening for that name are not refreshed.
                    Me.RaisePropertyChanged("Addenda")
                End If
            End Set
        End Property

        '''<summary>
        ''' CFDI para Servicio Aéreo
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Aerolineas() As AerolineasR
            Get
                ' The member name on the wire is the property name, because no DataMember sets
                ' Name; renaming a property breaks the contract with the other side. No Order is
                ' given either, so the serializer writes members in ordinal alphabetical order,
                ' which is why CFDIRegistroFiscal comes before CartaPorte20.
                Return Me.AerolineasField
            End Get
            Set(value As AerolineasR)
                ' Same identity test as Addenda: mutating the held AerolineasR instance in place
                ' raises nothing, only swapping in another instance or Nothing does.
                If (object.ReferenceEquals(Me.AerolineasField, value) <> true) Then
                    Me.AerolineasField = value
                    Me.RaisePropertyChanged("Aerolineas")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento para registros contables y fiscales de personas físicas y morales
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property CFDIRegistroFiscal() As CFDIRegistroFiscalR
            Get
                Return Me.CFDIRegistroFiscalField
            End Get
            Set(value As CFDIRegistroFiscalR)
                If (object.ReferenceEquals(Me.CFDIRegistroFiscalField, value) <> true) Then
                    Me.CFDIRegistroFiscalField = value
                    Me.RaisePropertyChanged("CFDIRegistroFiscal")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de CartaPorte 2.0
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property CartaPorte20() As CartaPorte20R
            Get
                Return Me.CartaPorte20Field
            End Get
            Set(value As CartaPorte20R)
                ' Assigning Nothing removes the complement and is announced only if a value was
                ' held before; Nothing over Nothing is skipped.
                If (object.ReferenceEquals(Me.CartaPorte20Field, value) <> true) Then
                    Me.CartaPorte20Field = value
                    Me.RaisePropertyChanged("CartaPorte20")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento utilizado para el certificado de destrucción de mercancía.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property CertificadoDestruccion() As CertificadoDestruccionR
            Get
                Return Me.CertificadoDestruccionField
            End Get
            Set(value As CertificadoDestruccionR)
                If (object.ReferenceEquals(Me.CertificadoDestruccionField, value) <> true) Then
                    Me.CertificadoDestruccionField = value
                    Me.RaisePropertyChanged("CertificadoDestruccion")
                End If
            End Set
        End Property

        '''<summary>
        ''' Consulta de Cfdi relacionados con el comprobante
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property CfdiRelacionados() As CfdiRelacionadosR
            Get
                Return Me.CfdiRelacionadosField
            End Get
            Set(value As CfdiRelacionadosR)
                ' The related-receipts object is taken as is; nothing here checks it against
                ' ClaveCFDI or any other header value.
                If (object.ReferenceEquals(Me.CfdiRelacionadosField, value) <> true) Then
                    Me.CfdiRelacionadosField = value
                    Me.RaisePropertyChanged("CfdiRelacionados")
                End If
            End Set
        End Property

        '''<summary>
        ''' Obtiene la clave CFDI basado en el catalogo SAT: ClaveCFDI33R
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ClaveCFDI() As String
            Get
                Return Me.ClaveCFDIField
            End Get
            Set(value As String)
                ' Strings are compared by reference here too. A value equal in text but built
                ' separately, for example concatenated or read from input, still replaces the
                ' field and raises PropertyChanged; only the same instance, or Nothing over
                ' Nothing, is skipped.
                If (object.ReferenceEquals(Me.ClaveCFDIField, value) <> true) Then
                    Me.ClaveCFDIField = value
                    Me.RaisePropertyChanged("ClaveCFDI")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de Comercio Exterior
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ComercioExterior() As ComercioExterior11R
            Get
                Return Me.ComercioExteriorField
            End Get
            Set(value As ComercioExterior11R)
                If (object.ReferenceEquals(Me.ComercioExteriorField, value) <> true) Then
                    Me.ComercioExteriorField = value
                    Me.RaisePropertyChanged("ComercioExterior")
                End If
            End Set
        End Property

        '''<summary>
        ''' Conceptos enumerados en el comprobante
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Conceptos() As ConceptoR()
            Get
                ' Returns the internal array, not a copy, so callers share it with this object.
                Return Me.ConceptosField
            End Get
            Set(value As ConceptoR())
                ' Identity test on the array. A new array holding the very same elements counts as
                ' a change, while editing elements of the held array in place is never detected.
                If (object.ReferenceEquals(Me.ConceptosField, value) <> true) Then
                    Me.ConceptosField = value
                    ' Fires once per array replacement, however many lines the new array holds.
                    Me.RaisePropertyChanged("Conceptos")
                End If
            End Set
        End Property

        '''<summary>
        ''' Condiciones pactadas para el pago del comprobante
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property CondicionesDePago() As String
            Get
                Return Me.CondicionesDePagoField
            End Get
            Set(value As String)
                If (object.ReferenceEquals(Me.CondicionesDePagoField, value) <> true) Then
                    Me.CondicionesDePagoField = value
                    Me.RaisePropertyChanged("CondicionesDePago")
                End If
            End Set
        End Property

        '''<summary>
        ''' Confirmación para complemento de exportación cuando la clave de pedimento no sea generica.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Confirmacion() As String
            Get
                Return Me.ConfirmacionField
            End Get
            Set
                ' This setter omits its parameter declaration, so VB supplies an implicit value of
                ' the property type; it behaves exactly like the setters that name it.
                If (Object.ReferenceEquals(Me.ConfirmacionField, value) <> true) Then
                    Me.ConfirmacionField = value
                    Me.RaisePropertyChanged("Confirmacion")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de Consumo de Combustibles
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ConsumoDeCombustibles() As ConsumoDeCombustiblesR
            Get
                Return Me.ConsumoDeCombustiblesField
            End Get
            Set
                ' Assigning this slot leaves ConsumoDeCombustibles11 untouched, and the reverse
                ' holds too.
                If (Object.ReferenceEquals(Me.ConsumoDeCombustiblesField, value) <> true) Then
                    Me.ConsumoDeCombustiblesField = value
                    Me.RaisePropertyChanged("ConsumoDeCombustibles")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de Consumo de Combustibles 1.1
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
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

        '''<summary>
        ''' Monto de los descuentos que se aplican al subtotal
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Descuento() As System.Nullable(Of Decimal)
            Get
                Return Me.DescuentoField
            End Get
            Set
                ' Nullable Equals decides here. Nothing over Nothing is equal and skipped, but
                ' Nothing against 0 is unequal, so clearing a discount or setting it to 0 is
                ' announced. Decimal equality ignores scale: with 10.0 held, setting 10.00 is
                ' skipped and the field keeps the stored 10.0.
                If (Me.DescuentoField.Equals(value) <> true) Then
                    Me.DescuentoField = value
                    ' Reached only when the check above found a real difference, so repeated
                    ' identical assignments never flood listeners.
                    Me.RaisePropertyChanged("Descuento")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento para comprobantes expresados en varias divisas
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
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

        '''<summary>
        ''' Complemento de Donatarias
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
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


        '''<summary>
        ''' Emisor de la factura
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Emisor() As EmisorR
            Get
                Return Me.EmisorField
            End Get
            Set(value As EmisorR)
                ' Nothing is accepted like any other value; a receipt with no issuer is stored
                ' without complaint.
                If (object.ReferenceEquals(Me.EmisorField, value) <> true) Then
                    Me.EmisorField = value
                    Me.RaisePropertyChanged("Emisor")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de Estado de Cuenta de Combustible
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property EstadoDeCuentaCombustible() As EstadoDeCuentaCombustibleR
            Get
                Return Me.EstadoDeCuentaCombustibleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EstadoDeCuentaCombustibleField, value) <> true) Then
                    Me.EstadoDeCuentaCombustibleField = value
                    Me.RaisePropertyChanged("EstadoDeCuentaCombustible")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de Estado de Cuenta de Combustible 1.2
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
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

        '''<summary>
        ''' Fecha de la creación de la factura
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Fecha() As System.Nullable(Of Date)
            Get
                Return Me.FechaField
            End Get
            Set
                ' Date equality compares ticks only. A value with the same ticks but a different
                ' Kind, Local versus Utc, counts as unchanged and the stored Kind is kept, while
                ' Nothing against any date is a change.
                If (Me.FechaField.Equals(value) <> true) Then
                    Me.FechaField = value
                    Me.RaisePropertyChanged("Fecha")
                End If
            End Set
        End Property

        '''<summary>
        ''' Folio de la factura
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Folio() As String
            Get
                Return Me.FolioField
            End Get
            Set(value As String)
                ' Folio and Serie are free text. An empty string and Nothing are different
                ' references, so switching between them counts as a change and is announced.
                If (object.ReferenceEquals(Me.FolioField, value) <> true) Then
                    Me.FolioField = value
                    Me.RaisePropertyChanged("Folio")
                End If
            End Set
        End Property

        '''<summary>
        ''' Forma de Pago basado en el catalogo SAT: FormaPagoR
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property FormaPago() As String
            Get
                Return Me.FormaPagoField
            End Get
            Set(value As String)
                If (object.ReferenceEquals(Me.FormaPagoField, value) <> true) Then
                    Me.FormaPagoField = value
                    Me.RaisePropertyChanged("FormaPago")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de Gastos de Hidrocarburos
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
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

        '''<summary>
        ''' Complemento para INE
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property INE() As INER
            Get
                Return Me.INEField
            End Get
            Set(value As INER)
                ' Identity test like every other complement slot; the INER object's own contents
                ' are never inspected here.
                If (object.ReferenceEquals(Me.INEField, value) <> true) Then
                    Me.INEField = value
                    Me.RaisePropertyChanged("INE")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento para Identificacion de Recurso Consumido
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property IdentificacionRecurso() As IdentificacionDeRecursoR
            Get
                Return Me.IdentificacionRecursoField
            End Get
            Set(value As IdentificacionDeRecursoR)
                If (object.ReferenceEquals(Me.IdentificacionRecursoField, value) <> true) Then
                    Me.IdentificacionRecursoField = value
                    Me.RaisePropertyChanged("IdentificacionRecurso")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de Ingresos por Hidrocarburos
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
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

        '''<summary>
        ''' Complemento para Integrante Coordinado
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property IntegranteCoordinado() As IntegranteCoordinadoR
            Get
                Return Me.IntegranteCoordinadoField
            End Get
            Set(value As IntegranteCoordinadoR)
                ' Set independently of Emisor and Receptor; no cross-check between this complement
                ' and the parties happens here.
                If (object.ReferenceEquals(Me.IntegranteCoordinadoField, value) <> true) Then
                    Me.IntegranteCoordinadoField = value
                    Me.RaisePropertyChanged("IntegranteCoordinado")
                End If
            End Set
        End Property

        '''<summary>
        ''' Leyendas Fiscales Generales
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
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

        '''<summary>
        ''' Código Postal del Lugar de Expedición
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property LugarExpedicion() As String
            Get
                Return Me.LugarExpedicionField
            End Get
            Set
                ' Stored verbatim; length and digit content are not checked.
                If (Object.ReferenceEquals(Me.LugarExpedicionField, value) <> true) Then
                    Me.LugarExpedicionField = value
                    Me.RaisePropertyChanged("LugarExpedicion")
                End If
            End Set
        End Property

        '''<summary>
        ''' Método de Pago basado en el catalogo SAT: MetodoPagoR
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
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

        '''<summary>
        ''' Moneda del comprobante basado en el catalogo SAT: c_Moneda
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Moneda() As String
            Get
                Return Me.MonedaField
            End Get
            Set
                ' Moneda and TipoCambio are set separately, so a foreign currency with no exchange
                ' rate, or a rate alongside Pesos, is stored as given.
                If (Object.ReferenceEquals(Me.MonedaField, value) <> true) Then
                    Me.MonedaField = value
                    Me.RaisePropertyChanged("Moneda")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de recibos de nomina
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Nomina() As Nomina12R()
            Get
                Return Me.NominaField
            End Get
            Set(value As Nomina12R())
                ' Replacing the array announces Nomina once; changes inside an element announce
                ' nothing from this class.
                If (object.ReferenceEquals(Me.NominaField, value) <> true) Then
                    Me.NominaField = value
                    Me.RaisePropertyChanged("Nomina")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de servicios notarios
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property NotariosPublicos() As NotariosPublicosR
            Get
                Return Me.NotariosPublicosField
            End Get
            Set(value As NotariosPublicosR)
                If (object.ReferenceEquals(Me.NotariosPublicosField, value) <> true) Then
                    Me.NotariosPublicosField = value
                    Me.RaisePropertyChanged("NotariosPublicos")
                End If
            End Set
        End Property

        '''<summary>
        ''' CFDI Obras de arte antiguedades
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ObrasArteAntiguedades() As ObrasArteAntiguedadesR
            Get
                Return Me.ObrasArteAntiguedadesField
            End Get
            Set(value As ObrasArteAntiguedadesR)
                If (object.ReferenceEquals(Me.ObrasArteAntiguedadesField, value) <> true) Then
                    Me.ObrasArteAntiguedadesField = value
                    Me.RaisePropertyChanged("ObrasArteAntiguedades")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento para obtener datos de pago en especie por enajenacion de inmueble destinado a casa habitacion
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property PagoEnEspecie() As PagoEnEspecieR
            Get
                Return Me.PagoEnEspecieField
            End Get
            Set(value As PagoEnEspecieR)
                If (object.ReferenceEquals(Me.PagoEnEspecieField, value) <> true) Then
                    Me.PagoEnEspecieField = value
                    Me.RaisePropertyChanged("PagoEnEspecie")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de Pagos
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Pagos() As Pagos10R
            Get
                Return Me.PagosField
            End Get
            Set
                ' Only the Pagos10R reference is compared; payments added to or removed from the
                ' held object raise nothing here.
                If (Object.ReferenceEquals(Me.PagosField, value) <> true) Then
                    Me.PagosField = value
                    Me.RaisePropertyChanged("Pagos")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento para Parciales en Construcción
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Parcialesconstruccion() As ParcialesConstruccionR
            Get
                Return Me.ParcialesconstruccionField
            End Get
            Set
                ' The event name keeps the property's own spelling, with a lower-case c, because
                ' bindings match names exactly.
                If (Object.ReferenceEquals(Me.ParcialesconstruccionField, value) <> true) Then
                    Me.ParcialesconstruccionField = value
                    Me.RaisePropertyChanged("Parcialesconstruccion")
                End If
            End Set
        End Property

        '''<summary>
        ''' Información del receptor en la factura
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Receptor() As ReceptorR
            Get
                Return Me.ReceptorField
            End Get
            Set(value As ReceptorR)
                ' Like Emisor, the receiver is replaced wholesale; editing fields of the held
                ' ReceptorR does not go through this setter.
                If (object.ReferenceEquals(Me.ReceptorField, value) <> true) Then
                    Me.ReceptorField = value
                    Me.RaisePropertyChanged("Receptor")
                End If
            End Set
        End Property

        '''<summary>
        ''' Número de referencia
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Referencia() As String
            Get
                Return Me.ReferenciaField
            End Get
            Set(value As String)
                If (object.ReferenceEquals(Me.ReferenciaField, value) <> true) Then
                    Me.ReferenciaField = value
                    Me.RaisePropertyChanged("Referencia")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento para Renovación y Sustitución de Vehículos
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property RenovacionYSustitucionVehiculos() As RenovacionYSustitucionVehiculosR
            Get
                Return Me.RenovacionYSustitucionVehiculosField
            End Get
            Set(value As RenovacionYSustitucionVehiculosR)
                If (object.ReferenceEquals(Me.RenovacionYSustitucionVehiculosField, value) <> true) Then
                    Me.RenovacionYSustitucionVehiculosField = value
                    Me.RaisePropertyChanged("RenovacionYSustitucionVehiculos")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento para pago a traves del Sistema de Pagos Electrónicos Interbancarios
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property SPEI() As SPEIR
            Get
                Return Me.SPEIField
            End Get
            Set(value As SPEIR)
                ' Same identity rule; a fresh SPEIR with equal contents still counts as a change.
                If (object.ReferenceEquals(Me.SPEIField, value) <> true) Then
                    Me.SPEIField = value
                    Me.RaisePropertyChanged("SPEI")
                End If
            End Set
        End Property

        '''<summary>
        ''' Serie del comprobante
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Serie() As String
            Get
                Return Me.SerieField
            End Get
            Set(value As String)
                ' Compared by reference like Folio; two separately built strings with the same
                ' text still trigger a store and an event.
                If (object.ReferenceEquals(Me.SerieField, value) <> true) Then
                    Me.SerieField = value
                    Me.RaisePropertyChanged("Serie")
                End If
            End Set
        End Property

        '''<summary>
        ''' Suma de los importes de los conceptos antes de descuentos e impuestos
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property SubTotal() As Decimal
            Get
                Return Me.SubTotalField
            End Get
            Set
                ' Decimal equality ignores trailing zeros. With 100.0 held, setting 100.00 is
                ' skipped, while going from 100 to 100.01 stores the value and announces it. On a
                ' new instance the field is 0, so setting 0 raises nothing.
                If (Me.SubTotalField.Equals(value) <> true) Then
                    Me.SubTotalField = value
                    Me.RaisePropertyChanged("SubTotal")
                End If
            End Set
        End Property

        '''<summary>
        ''' Tipo de cambio aplicable cuando el comprobante tiene una Moneda distinta a "Pesos"
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property TipoCambio() As System.Nullable(Of Decimal)
            Get
                Return Me.TipoCambioField
            End Get
            Set
                ' Same Nullable rule as Descuento: Nothing to 1 is a change, and 1.0 to 1.00 is
                ' not.
                If (Me.TipoCambioField.Equals(value) <> true) Then
                    Me.TipoCambioField = value
                    Me.RaisePropertyChanged("TipoCambio")
                End If
            End Set
        End Property

        '''<summary>
        ''' Total de la factura
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Total() As Decimal
            Get
                Return Me.TotalField
            End Get
            Set
                ' Nothing here relates Total to SubTotal and Descuento. Each is stored
                ' independently, so keeping them consistent is up to whoever fills the object.
                If (Me.TotalField.Equals(value) <> true) Then
                    Me.TotalField = value
                    Me.RaisePropertyChanged("Total")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento para Turistas Pasajeros Extranjeros
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property TuristaPasajeroExtranjero() As TuristaPasajeroExtranjeroR
            Get
                Return Me.TuristaPasajeroExtranjeroField
            End Get
            Set(value As TuristaPasajeroExtranjeroR)
                If (object.ReferenceEquals(Me.TuristaPasajeroExtranjeroField, value) <> true) Then
                    Me.TuristaPasajeroExtranjeroField = value
                    Me.RaisePropertyChanged("TuristaPasajeroExtranjero")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento de Vales de despensa
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ValesDeDespensa() As ValesDeDespensaR
            Get
                Return Me.ValesDeDespensaField
            End Get
            Set(value As ValesDeDespensaR)
                ' Same identity test: the held ValesDeDespensaR can be edited freely without
                ' notice.
                If (object.ReferenceEquals(Me.ValesDeDespensaField, value) <> true) Then
                    Me.ValesDeDespensaField = value
                    Me.RaisePropertyChanged("ValesDeDespensa")
                End If
            End Set
        End Property

        '''<summary>
        ''' Complemento para Vehículo Usado
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property VehiculoUsado() As VehiculoUsadoR
            Get
                Return Me.VehiculoUsadoField
            End Get
            Set(value As VehiculoUsadoR)
                ' Last of the complement slots; assigning Nothing clears it and raises the event
                ' only if a value was held.
                If (object.ReferenceEquals(Me.VehiculoUsadoField, value) <> true) Then
                    Me.VehiculoUsadoField = value
                    Me.RaisePropertyChanged("VehiculoUsado")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Field-like event: handlers run synchronously, in the order they were added, on whichever
        ''' thread calls a setter.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' RaiseEvent does nothing when nobody has subscribed, so no null check is needed.
        ''' Protected lets a subclass announce its own properties through the same event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is Me, so a handler shared by several receipts can tell which one
            ' changed; the args carry only the name, never the old or new value.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
