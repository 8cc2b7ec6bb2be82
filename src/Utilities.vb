Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Xml

''' <summary>
''' Shared helpers for the CFDI program: fixed constants and file locations, reflection-based
''' conversion between DataTables and typed lists, date and number formatting, message boxes and
''' error display, config.xml access, CFDI file naming and PDF creation. Every member is Shared, so
''' values such as ShowDebugInfo and the path fields are process-wide.
''' </summary>
Public Class Utilities

    ''' <summary>
    ''' Each member name ends with an underscore followed by a .NET date format string. Date2Str
    ''' cuts out that suffix, so a new member must keep the Name_format shape with exactly one
    ''' underscore.
    ''' </summary>
    Public Enum DateFrmt
        ShortDateShortTime_g
        AMPMDesignator_tt
        DateTimeUniversal_U
        DayNumber_dd
        Era_gg
        Hours12_hh
        Hours24_HH
        ISO8601Sortable_s
        ISO8601UniversalSortable_u
        LongDateLongTime_F
        LongDateShortTime_f
        LongDate_D
        LongDayName_dddd
        LongMonthName_MMMM
        LongTime_T
        Minutes_mm
        MonthAndDay_M
        MonthNumber_MM
        RFC1123_R
        Seconds_ss
        ShortDateLongTime_G
        ShortDate_d
        ShortDayName_ddd
        ShortMonthName_MMM
        ShortTime_t
        TimeZoneHoursAndMinutes_zzz
        TimeZoneHours_zz
        YearAndMonth_Y
    End Enum

    ''' <summary>
    ''' Picks the Spanish message template that FormatErrorMsg returns. Every member has its own
    ''' Case there.
    ''' </summary>
    Public Enum ValidationErrType
        AttributeIsEmpty
        AttributeNeedsToBeTrimmed
        AttrRequired
        AttrNotRequired
        AttrNotPermitted
        AttrNotInCatalog
        Invalido
        MultipleDefinitions
        NodeRequired
        NodeNotRequired
        NodeNotPermitted
        WrongFormat
        WrongNumberOfDecimals
        WrongValue
        WrongNumberOfNodes
    End Enum

    Public Class HashAlg
        Public Const SHA1 As String = "SHA-1"
        Public Const SHA256 As String = "SHA-256"
    End Class

    ''' <summary>
    ''' Stored by List2DataTable in cells whose property value is Nothing, because a DataRow cell
    ''' holds DBNull rather than Nothing.
    ''' </summary>
    Public Shared ReadOnly NULL As Object = DBNull.Value
    ''' <summary>
    ''' When True, ErrHandler adds the class, method and line of the failing frame to every error
    ''' box.
    ''' </summary>
    Public Shared ShowDebugInfo As Boolean = True

    '------------------------------------------------------------------------------------------------
    ' APP STANDARDS - DO NOT CHANGE OR MOVE THESE FIELDS WITHOUT PRIOR PERMISSION!
    '------------------------------------------------------------------------------------------------
    Public Const BYTESCOUT_BARCODE_REGISTRATION_KEY As String = "YOUR_BYTESCOUT_REGISTRATION_KEY"
    Public Const BYTESCOUT_BARCODE_REGISTRATION_NAME As String = "registro@empresa.example"

    Public Const CHILKAT_CRYPT_UNLOCK_CODE As String = "YOUR_CHILKAT_CRYPT_UNLOCK_CODE"
    Public Const CHILKAT_RSA_UNLOCK_CODE As String = "YOUR_CHILKAT_RSA_UNLOCK_CODE"
    Public Const CHILKAT_BUNDLE_UNLOCK_CODE As String = "YOUR_CHILKAT_BUNDLE_UNLOCK_CODE"

    ''' <summary>
    ''' The symbols carry trailing spaces meant for formatting. CNY and JPY share one symbol, and so
    ''' do MXN and USD, so the text alone can't tell those currencies apart.
    ''' </summary>
    Public Const CAD As String = "C$  "
    Public Const CNY As String = "¥  "
    Public Const EUR As String = "€  "
    Public Const GBP As String = "£  "
    Public Const JPY As String = "¥  "
    Public Const MXN As String = "$"
    Public Const USD As String = "$"

    '------------------------------------------------------------------------------------------------
    Public Const DEFAULT_DECIMAL As Decimal = -1D
    Public Const DEFAULT_INTEGER As Decimal = -1D

    Public Const ESTR As String = "" 'EMPTY STRING
    Public Const VALIDSTR As String = "Válido"

    ''' <summary>
    ''' Several REGEX_ patterns below reject this character in free text through the class [^|].
    ''' </summary>
    Public Const PIPE As String = "|"

    ''' <summary>
    ''' Generic taxpayer codes. Both are 13 characters long and match REGEX_RFC.
    ''' </summary>
    Public Const RFC_EXTRANJEROS As String = "XEXX010101000"
    Public Const RFC_PUBLICO_EN_GENERAL As String = "XAXX010101000"

    'REGEX
    Public Const REGEX_ANTIGUEDAD As String = "^(?:P(([1-9][0-9]{0,3})|0)W|P([1-9][0-9]?Y)?(([1-9]|1[012])M)?(0|[1-9]|[12][0-9]|3[01])D)$"
    ''' <summary>
    ''' Local date-time with no fraction or zone. The pattern only checks field ranges, so
    ''' "2021-02-31T10:00:00" passes and still needs a real date parse.
    ''' </summary>
    Public Const REGEX_DATE_FULL As String = "^[0-9]{4}-(0[1-9]|1[0-2])-(0[1-9]|[12][0-9]|3[01])T(([01][0-9]|2[0-3]):[0-5][0-9]:[0-5][0-9])$"
    Public Const REGEX_DATE_SHORT As String = "^[0-9]{4}-(0[1-9]|1[0-2])-(0[1-9]|[12][0-9]|3[01])$"
    ''' <summary>
    ''' Five ASCII letters or digits. This is the shape Int2ConfirmationNo produces, in upper case.
    ''' </summary>
    Public Const REGEX_CONFIRMACION As String = "^[0-9a-zA-Z]{5}$"
    ''' <summary>
    ''' Fixed 18-character layout: 4 letters, a yymmdd date, a sex letter, a two-letter state code,
    ''' 3 consonants, one letter or digit and a final digit.
    ''' </summary>
    Public Const REGEX_CURP As String = "^[A-Z][AEIOUX][A-Z]{2}[0-9]{2}(0[1-9]|1[012])(0[1-9]|[12][0-9]|3[01])[MH]([ABCMTZ]S|[BCJMOT]C|[CNPST]L|[GNQ]T|[GQS]R|C[MH]|[MY]N|[DH]G|NE|VZ|DF|SP)[BCDFGHJ-NP-TV-Z]{3}[0-9A-Z][0-9]$"
    ''' <summary>
    ''' Three or four letters (Ñ and &amp; allowed), a yymmdd date, then three letters or digits,
    ''' giving 12 or 13 characters in total.
    ''' </summary>
    Public Const REGEX_RFC As String = "^([A-ZÑ&]{3,4}([0-9]{2})(0[1-9]|1[0-2])(0[1-9]|1[0-9]|2[0-9]|3[0-1])[A-ZÑ\d]{3})$"
    Public Const REGEX_UUID As String = "^[a-f0-9A-F]{8}-[a-f0-9A-F]{4}-[a-f0-9A-F]{4}-[a-f0-9A-F]{4}-[a-f0-9A-F]{12}$"
    ''' <summary>
    ''' Accepts either a UUID, in the same form as REGEX_UUID, or a 3-2-9 digit group form separated
    ''' by hyphens.
    ''' </summary>
    Public Const REGEX_ID_DOCUMENTO As String = "^(?:([a-f0-9A-F]{8}-[a-f0-9A-F]{4}-[a-f0-9A-F]{4}-[a-f0-9A-F]{4}-[a-f0-9A-F]{12})|([0-9]{3}-[0-9]{2}-[0-9]{9}))$"
    Public Const REGEX_CP As String = "^\d{5}$"
    Public Const REGEX_EMAIL As String = "^[\w-]+(?:\.[\w-]+)*@(?:[\w-]+\.)+[a-zA-Z]{2,7}$"
    Public Const REGEX_SERIE As String = "^[^|]{1,25}$"
    ''' <summary>
    ''' Up to 18 integer digits, then optionally a literal dot followed by 1 to 6 decimals.
    ''' </summary>
    Public Const REGEX_TIPO_CAMBIO As String = "^[0-9]{1,18}(\.([0-9]{1,6}))?$"
    Public Const REGEX_FOLIO As String = "^[^|]{1,40}$"
    Public Const REGEX_NO_CERTIFICADO As String = "^[0-9]{20}$"
    Public Const REGEX_CONDICIONES_DE_PAGO As String = "^[^|]{1,1000}$"
    Public Const REGEX_UNIDAD As String = "^[^|]{1,20}$"
    ''' <summary>
    ''' Four digit groups of 2, 2, 4 and 7 digits, each separated by exactly two spaces.
    ''' </summary>
    Public Const REGEX_NUMERO_PEDIMENTO As String = "^[0-9]{2}  [0-9]{2}  [0-9]{4}  [0-9]{7}$"
    Public Const REGEX_CUENTA_PREDIAL As String = "^[0-9]{1,150}$"
    Public Const REGEX_NOM_BANCO_ORD_EXT As String = "^[^|]{1,300}$"
    Public Const REGEX_NOMBRE As String = "^[^|]{1,254}$"
    Public Const REGEX_NO_IDENTIFICACION As String = "^[^|]{1,100}$"
    Public Const REGEX_DESCRIPCION As String = "^[^|]{1,1000}$"
    Public Const REGEX_IMPORTE As String = "^[0-9]{1,18}(.[0-9]{1,6})?$"
    Public Const REGEX_IMPORTE_MXN As String = "^[0-9]{1,18}(.[0-9]{1,2})?$"

    '------------------------------------------------------------------------------------------------

    'VALIDATION
    'Revisar la RM19.7: --> No se toma en cuenta, pues se trata de la documentación del RECA las secciones relacionadas con el RFC y el Código Postal.

    '------------------------------------------------------------------------------------------------

    'CFDI33
    Public Const CBB_URL As String = "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx"

    'NAMESPACES {PREFIX, URI} AND SCHEMA LOCATION
    Public Const NAMESPACE_SCHEMA_INSTANCE As String = "http://www.w3.org/2001/XMLSchema-instance"
    ''' <summary>
    ''' Holds the xsi:schemaLocation pair "namespace URI, space, XSD URL". It is the same text as
    ''' SCHEMALOCATION_CFDI_33.
    ''' </summary>
    Public Const NAMESPACE_SCHEMA_LOCATION As String = "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv33.xsd"

    'XSLT FILES
    Public Const XSLT_CFD33 As String = "cfdv33.xslt"
    Public Const XSLT_CFD40 As String = "cfdv40.xslt"
    Public Const XSLT_RETENCION As String = "retencionpagov1.xslt"
    Public Const XSLT_TFD As String = "TimbreFiscalDigital.xslt"
    Public Const XSLT_TFD11 As String = "TimbreFiscalDigitalv11.xslt"

    'XSD FILES (COMPLEMENTS; CATALOGS; SIMPLE TYPE DEFINITIONS)
    'All of the XSD files go in the application folder so then we don't need to declare an XSD path here.
    Public Const NAMESPACE_ACREDITAMIENTO_IEPS_10 As String = "http://www.sat.gob.mx/acreditamiento"
    ''' <summary>
    ''' Every SCHEMALOCATION_ constant follows the same "namespace, space, XSD URL" pairing. The
    ''' matching XSD_ constant holds only the local file name.
    ''' </summary>
    Public Const SCHEMALOCATION_ACREDITAMIENTO_IEPS_10 As String = "http://www.sat.gob.mx/acreditamiento http://www.sat.gob.mx/sitio_internet/cfd/acreditamiento/AcreditamientoIEPS10.xsd"
    Public Const XSD_ACREDITAMIENTO_IEPS_10 As String = "AcreditamientoIEPS10.xsd"

    Public Const NAMESPACE_AEROLINEAS As String = "http://www.sat.gob.mx/aerolineas"
    Public Const SCHEMALOCATION_AEROLINEAS As String = "http://www.sat.gob.mx/aerolineas http://www.sat.gob.mx/sitio_internet/cfd/aerolineas/aerolineas.xsd"
    Public Const XSD_AEROLINEAS As String = "aerolineas.xsd"

    Public Const NAMESPACE_ARRENDAMIENTO As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/arrendamientoenfideicomiso"
    Public Const SCHEMALOCATION_ARRENDAMIENTO As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/arrendamientoenfideicomiso http://www.sat.gob.mx/esquemas/retencionpago/1/arrendamientoenfideicomiso/arrendamientoenfideicomiso.xsd"
    Public Const XSD_ARRENDAMIENTO As String = "arrendamientoenfideicomiso.xsd"

    Public Const NAMESPACE_ARTE_ANTIGUEDADES As String = "http://www.sat.gob.mx/arteantiguedades"
    Public Const SCHEMALOCATION_ARTE_ANTIGUEDADES As String = "http://www.sat.gob.mx/arteantiguedades http://www.sat.gob.mx/sitio_internet/cfd/arteantiguedades/obrasarteantiguedades.xsd"
    Public Const XSD_ARTE_ANTIGUEDADES As String = "obrasarteantiguedades.xsd"

    Public Const NAMESPACE_CCE_11 As String = "http://www.sat.gob.mx/ComercioExterior11"
    Public Const SCHEMALOCATION_CCE_11 As String = "http://www.sat.gob.mx/ComercioExterior11 http://www.sat.gob.mx/sitio_internet/cfd/ComercioExterior11/ComercioExterior11.xsd"
    Public Const XSD_CCE_11 As String = "comercioExterior11.xsd"
    Public Const XSD_CAT_CCE_11 As String = "catComExt.xsd"

    Public Const NAMESPACE_CERTIFICADO_DESTRUCCION As String = "http://www.sat.gob.mx/certificadodestruccion"
    Public Const SCHEMALOCATION_CERTIFICADO_DESTRUCCION As String = "http://www.sat.gob.mx/certificadodestruccion http://www.sat.gob.mx/sitio_internet/cfd/certificadodestruccion/certificadodedestruccion.xsd"
    Public Const XSD_CERTIFICADO_DESTRUCCION As String = "certificadodedestruccion.xsd"

    ''' <summary>
    ''' Shares its URI with NAMESPACE_CFDI_33, so the namespace alone can't tell a 3.2 document from
    ''' a 3.3 one. Only the schema file differs.
    ''' </summary>
    Public Const NAMESPACE_CFDI_32 As String = "http://www.sat.gob.mx/cfd/3"
    Public Const SCHEMALOCATION_CFDI_32 As String = "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv32.xsd"
    Public Const XSD_CFDI_32 As String = "cfdv32.xsd"

    Public Const NAMESPACE_CFDI_33 As String = "http://www.sat.gob.mx/cfd/3"
    Public Const SCHEMALOCATION_CFDI_33 As String = "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv33.xsd"
    Public Const XSD_CFDI_33 As String = "cfdv33.xsd"
    Public Const XSD_CAT_CFDI_33 As String = "catCFDI.xsd"
    Public Const XSD_TD_CFDI_33 As String = "tdCFDI.xsd"

    Public Const NAMESPACE_CFDI_40 As String = "http://www.sat.gob.mx/cfd/4"
    Public Const SCHEMALOCATION_CFDI_40 As String = "http://www.sat.gob.mx/cfd/4 http://www.sat.gob.mx/sitio_internet/cfd/4/cfdv40.xsd"
    Public Const XSD_CFDI_40 As String = "cfdv40.xsd"
    Public Const XSD_CAT_CFDI_40 As String = "catCFDI40.xsd"

    Public Const NAMESPACE_CONSUMO_COMBUSTIBLES As String = "http://www.sat.gob.mx/consumodecombustibles"
    Public Const SCHEMALOCATION_CONSUMO_COMBUSTIBLES As String = "http://www.sat.gob.mx/consumodecombustibles http://www.sat.gob.mx/sitio_internet/cfd/consumodecombustibles/consumodecombustibles.xsd"
    Public Const XSD_CONSUMO_COMBUSTIBLES As String = "consumodecombustibles.xsd"

    Public Const NAMESPACE_CONSUMO_COMBUSTIBLES11 As String = "http://www.sat.gob.mx/ConsumoDeCombustibles11"
    Public Const SCHEMALOCATION_CONSUMO_COMBUSTIBLES11 As String = "http://www.sat.gob.mx/ConsumoDeCombustibles11 http://www.sat.gob.mx/sitio_internet/cfd/ConsumoDeCombustibles/consumodeCombustibles11.xsd"
    Public Const XSD_CONSUMO_COMBUSTIBLES11 As String = "consumodecombustibles11.xsd"
    Public Const XSD_CAT_CONSUMO_COMBUSTIBLES11 As String = "catCombustible.xsd"

    Public Const NAMESPACE_DETALLISTA As String = "http://www.sat.gob.mx/detallista"
    Public Const SCHEMALOCATION_DETALLISTA As String = "http://www.sat.gob.mx/detallista http://www.sat.gob.mx/sitio_internet/cfd/detallista/detallista.xsd"
    Public Const XSD_DETALLISTA As String = "detallista.xsd"

    Public Const NAMESPACE_DIVISAS As String = "http://www.sat.gob.mx/divisas"
    Public Const SCHEMALOCATION_DIVISAS As String = "http://www.sat.gob.mx/divisas http://www.sat.gob.mx/sitio_internet/cfd/divisas/Divisas.xsd"
    Public Const XSD_DIVISAS As String = "divisas.xsd"

    Public Const NAMESPACE_DONAT_11 As String = "http://www.sat.gob.mx/donat"
    Public Const SCHEMALOCATION_DONAT_11 As String = "http://www.sat.gob.mx/donat http://www.sat.gob.mx/sitio_internet/cfd/donat/donat11.xsd"
    Public Const XSD_DONAT_11 As String = "donat11.xsd"

    Public Const NAMESPACE_ECC_11 As String = "http://www.sat.gob.mx/EstadoDeCuentaCombustible"
    Public Const SCHEMALOCATION_ECC_11 As String = "http://www.sat.gob.mx/EstadoDeCuentaCombustible http://www.sat.gob.mx/sitio_internet/cfd/EstadoDeCuentaCombustible/ecc11.xsd"
    Public Const XSD_ECC_11 As String = "ecc11.xsd"

    Public Const NAMESPACE_ECC_12 As String = "http://www.sat.gob.mx/EstadoDeCuentaCombustible12"
    Public Const SCHEMALOCATION_ECC_12 As String = "http://www.sat.gob.mx/EstadoDeCuentaCombustible12 http://www.sat.gob.mx/sitio_internet/cfd/EstadoDeCuentaCombustible/ecc12.xsd "
    Public Const XSD_ECC_12 As String = "ecc12.xsd"

    Public Const NAMESPACE_IEDU As String = "http://www.sat.gob.mx/iedu"
    Public Const SCHEMALOCATION_IEDU As String = "http://www.sat.gob.mx/iedu http://www.sat.gob.mx/sitio_internet/cfd/iedu/iedu.xsd"
    Public Const XSD_IEDU As String = "iedu.xsd"

    Public Const NAMESPACE_IMPUESTOS_LOCALES As String = "http://www.sat.gob.mx/implocal"
    Public Const SCHEMALOCATION_IMPUESTOS_LOCALES As String = "http://www.sat.gob.mx/implocal http://www.sat.gob.mx/sitio_internet/cfd/implocal/implocal.xsd"
    Public Const XSD_IMPUESTOS_LOCALES As String = "implocal.xsd"

    Public Const NAMESPACE_INE_11 As String = "http://www.sat.gob.mx/ine"
    Public Const SCHEMALOCATION_INE_11 As String = "http://www.sat.gob.mx/ine http://www.sat.gob.mx/sitio_internet/cfd/ine/ine11.xsd"
    Public Const XSD_INE_11 As String = "ine11.xsd"

    Public Const NAMESPACE_LEYENDAS_FISCALES As String = "http://www.sat.gob.mx/leyendasFiscales"
    Public Const SCHEMALOCATION_LEYENDAS_FISCALES As String = "http://www.sat.gob.mx/leyendasFiscales http://www.sat.gob.mx/sitio_internet/cfd/leyendasFiscales/leyendasFisc.xsd"
    Public Const XSD_LEYENDAS_FISCALES As String = "leyendasFisc.xsd"

    Public Const NAMESPACE_NOMINA_11 As String = "http://www.sat.gob.mx/nomina"
    Public Const SCHEMALOCATION_NOMINA_11 As String = "http://www.sat.gob.mx/nomina http://www.sat.gob.mx/sitio_internet/cfd/nomina/nomina11.xsd"
    Public Const XSD_NOMINA_11 As String = "nomina11.xsd"

    Public Const NAMESPACE_NOMINA_12 As String = "http://www.sat.gob.mx/nomina12"
    Public Const SCHEMALOCATION_NOMINA_12 As String = "http://www.sat.gob.mx/nomina12 http://www.sat.gob.mx/sitio_internet/cfd/nomina/nomina12.xsd"
    Public Const XSD_NOMINA_12 As String = "nomina12.xsd"
    Public Const XSD_CAT_NOMINA_12 As String = "catNomina.xsd"

    Public Const NAMESPACE_NOTARIOS_PUBLICOS As String = "http://www.sat.gob.mx/notariospublicos"
    Public Const SCHEMALOCATION_NOTARIOS_PUBLICOS As String = "http://www.sat.gob.mx/notariospublicos http://www.sat.gob.mx/sitio_internet/cfd/notariospublicos/notariospublicos.xsd"
    Public Const XSD_NOTARIOS_PUBLICOS As String = "notariospublicos.xsd"

    Public Const NAMESPACE_PAGOS_10 As String = "http://www.sat.gob.mx/Pagos"
    Public Const SCHEMALOCATION_PAGOS_10 As String = "http://www.sat.gob.mx/Pagos http://www.sat.gob.mx/sitio_internet/cfd/Pagos/Pagos10.xsd"
    Public Const XSD_PAGOS_10 As String = "pagos10.xsd"
    Public Const XSD_CAT_PAGOS_10 As String = "catPagos.xsd"

    Public Const NAMESPACE_PAGOS_20 As String = "http://www.sat.gob.mx/Pagos20"
    Public Const SCHEMALOCATION_PAGOS_20 As String = "http://www.sat.gob.mx/Pagos20 http://www.sat.gob.mx/sitio_internet/cfd/Pagos/Pagos20.xsd"
    Public Const XSD_PAGOS_20 As String = "Pagos20.xsd"
    ''' <summary>
    ''' XSD_*_LOCATION constants hold just the URL half of the matching SCHEMALOCATION_ pair.
    ''' </summary>
    Public Const XSD_PAGOS_20_LOCATION As String = "http://www.sat.gob.mx/sitio_internet/cfd/Pagos/Pagos20.xsd"
    ''' <summary>
    ''' Same file name as XSD_CAT_PAGOS_10, so both Pagos versions resolve to one catalog file.
    ''' </summary>
    Public Const XSD_CAT_PAGOS_20 As String = "catPagos.xsd"

    Public Const NAMESPACE_PAGO_EN_ESPECIE As String = "http://www.sat.gob.mx/pagoenespecie"
    Public Const SCHEMALOCATION_PAGO_EN_ESPECIE As String = "http://www.sat.gob.mx/pagoenespecie http://www.sat.gob.mx/sitio_internet/cfd/pagoenespecie/pagoenespecie.xsd"
    Public Const XSD_PAGO_EN_ESPECIE As String = "pagoenespecie.xsd"

    Public Const NAMESPACE_PFIC As String = "http://www.sat.gob.mx/pfic"
    Public Const SCHEMALOCATION_PFIC As String = "http://www.sat.gob.mx/pfic http://www.sat.gob.mx/sitio_internet/cfd/pfic/pfic.xsd"
    Public Const XSD_PFIC As String = "pfic.xsd"

    Public Const NAMESPACE_PSGECFD As String = "http://www.sat.gob.mx/psgecfd"
    Public Const SCHEMALOCATION_PSGECFD As String = "http://www.sat.gob.mx/psgecfd http://www.sat.gob.mx/sitio_internet/cfd/psgecfd/psgecfd.xsd"
    Public Const XSD_PSGECFD As String = "psgecfd.xsd"

    Public Const NAMESPACE_REGISTRO_FISCAL As String = "http://www.sat.gob.mx/registrofiscal"
    Public Const SCHEMALOCATION_REGISTRO_FISCAL As String = "http://www.sat.gob.mx/registrofiscal http://www.sat.gob.mx/sitio_internet/cfd/cfdiregistrofiscal/cfdiregistrofiscal.xsd"
    Public Const XSD_REGISTRO_FISCAL As String = "cfdiregistrofiscal.xsd"

    Public Const NAMESPACE_RENOVACION_VEHICULOS As String = "http://www.sat.gob.mx/renovacionysustitucionvehiculos"
    Public Const SCHEMALOCATION_RENOVACION_VEHICULOS As String = "http://www.sat.gob.mx/renovacionysustitucionvehiculos http://www.sat.gob.mx/sitio_internet/cfd/renovacionysustitucionvehiculos/renovacionysustitucionvehiculos.xsd"
    Public Const XSD_RENOVACION_VEHICULOS As String = "renovacionysustitucionvehiculos.xsd"

    Public Const NAMESPACE_SERVICIOS_PARCIALES_CONSTRUCCION As String = "http://www.sat.gob.mx/servicioparcialconstruccion"
    Public Const SCHEMALOCATION_SERVICIOS_PARCIALES_CONSTRUCCION As String = "http://www.sat.gob.mx/servicioparcialconstruccion http://www.sat.gob.mx/sitio_internet/cfd/servicioparcialconstruccion/servicioparcialconstruccion.xsd"
    Public Const XSD_SERVICIOS_PARCIALES_CONSTRUCCION As String = "servicioparcialconstruccion.xsd"

    Public Const NAMESPACE_SPEI As String = "http://www.sat.gob.mx/spei"
    Public Const SCHEMALOCATION_SPEI As String = "http://www.sat.gob.mx/spei http://www.sat.gob.mx/sitio_internet/cfd/spei/spei.xsd"
    Public Const XSD_SPEI As String = "spei.xsd"

    Public Const NAMESPACE_TERCEROS_11 As String = "http://www.sat.gob.mx/terceros"
    Public Const SCHEMALOCATION_TERCEROS_11 As String = "http://www.sat.gob.mx/terceros http://www.sat.gob.mx/sitio_internet/cfd/terceros/terceros11.xsd"
    Public Const XSD_TERCEROS_11 As String = "terceros11.xsd"

    Public Const NAMESPACE_TIMBREFISCALDIGITAL As String = "http://www.sat.gob.mx/TimbreFiscalDigital"
    Public Const SCHEMALOCATION_TIMBREFISCALDIGITAL As String = "http://www.sat.gob.mx/TimbreFiscalDigital http://www.sat.gob.mx/sitio_internet/cfd/TimbreFiscalDigital/TimbreFiscalDigital.xsd"
    Public Const XSD_TIMBREFISCALDIGITAL As String = "tfd.xsd"

    ''' <summary>
    ''' Both stamp versions share one namespace. Only the schema location and file tell them apart.
    ''' </summary>
    Public Const NAMESPACE_TIMBREFISCALDIGITAL_11 As String = "http://www.sat.gob.mx/TimbreFiscalDigital"
    Public Const SCHEMALOCATION_TIMBREFISCALDIGITAL_11 As String = "http://www.sat.gob.mx/TimbreFiscalDigital http://www.sat.gob.mx/sitio_internet/cfd/TimbreFiscalDigital/TimbreFiscalDigitalv11.xsd"
    Public Const XSD_TIMBREFISCALDIGITAL_11 As String = "TimbreFiscalDigitalv11.xsd"

    Public Const NAMESPACE_TURISTA As String = "http://www.sat.gob.mx/TuristaPasajeroExtranjero"
    Public Const SCHEMALOCATION_TURISTA As String = "http://www.sat.gob.mx/TuristaPasajeroExtranjero http://www.sat.gob.mx/sitio_internet/cfd/TuristaPasajeroExtranjero/TuristaPasajeroExtranjero.xsd"
    Public Const XSD_TURISTA As String = "TuristaPasajeroExtranjero.xsd"

    Public Const NAMESPACE_VALES_DE_DESPENSA As String = "http://www.sat.gob.mx/valesdedespensa"
    Public Const SCHEMALOCATION_VALES_DE_DESPENSA As String = "http://www.sat.gob.mx/valesdedespensa http://www.sat.gob.mx/sitio_internet/cfd/valesdedespensa/valesdedespensa.xsd"
    Public Const XSD_VALES_DE_DESPENSA As String = "valesdedespensa.xsd"

    Public Const NAMESPACE_VEHICULOS_USADO As String = "http://www.sat.gob.mx/vehiculousado"
    Public Const SCHEMALOCATION_VEHICULOS_USADO As String = "http://www.sat.gob.mx/vehiculousado http://www.sat.gob.mx/sitio_internet/cfd/vehiculousado/vehiculousado.xsd"
    Public Const XSD_VEHICULOS_USADO As String = "vehiculousado.xsd"

    Public Const NAMESPACE_VENTA_VEHICULOS_11 As String = "http://www.sat.gob.mx/ventavehiculos"
    Public Const SCHEMALOCATION_VENTA_VEHICULOS_11 As String = "http://www.sat.gob.mx/ventavehiculos http://www.sat.gob.mx/sitio_internet/cfd/ventavehiculos/ventavehiculos11.xsd"
    Public Const XSD_VENTA_VEHICULOS_11 As String = "ventavehiculos11.xsd"

    'NEW: Reference Manual RM19
    Public Const NAMESPACE_INGRESOS_HIDROCARBUROS As String = "http://www.sat.gob.mx/IngresosHidrocarburos10"
    Public Const SCHEMALOCATION_INGRESOS_HIDROCARBUROS As String = "http://www.sat.gob.mx/IngresosHidrocarburos10 http://www.sat.gob.mx/sitio_internet/cfd/IngresosHidrocarburos10/IngresosHidrocarburos.xsd"
    Public Const XSD_INGRESOS_HIDROCARBUROS As String = "IngresosHidrocarburos.xsd"
    Public Const XSD_INGRESOS_HIDROCARBUROS_LOCATION As String = "http://www.sat.gob.mx/sitio_internet/cfd/IngresosHidrocarburos10/IngresosHidrocarburos.xsd"

    'NEW: Reference Manual RM19
    Public Const NAMESPACE_GCEH_10 As String = "http://www.sat.gob.mx/GastosHidrocarburos10"
    Public Const SCHEMALOCATION_GCEH_10 As String = "http://www.sat.gob.mx/GastosHidrocarburos10 http://www.sat.gob.mx/sitio_internet/cfd/GastosHidrocarburos10/GastosHidrocarburos10.xsd"
    Public Const XSD_GCEH_10 As String = "GastosHidrocarburos10.xsd"
    Public Const XSD_GCEH_10_LOCATION As String = "http://www.sat.gob.mx/sitio_internet/cfd/GastosHidrocarburos10/GastosHidrocarburos10.xsd"

    Public Const XSD_INGRESOS_HIPOTECARIOS As String = "IngresosHidrocarburos.xsd"

    'NEW: Reference Manual RM19
    Public Const XSD_CAT_GCEH_10 As String = "catHidrocarburos.xsd"

    Public Const NAMESPACE_CARTA_PORTE20 As String = "http://www.sat.gob.mx/CartaPorte20"
    Public Const SCHEMALOCATION_CARTA_PORTE20 As String = "http://www.sat.gob.mx/CartaPorte20 http://www.sat.gob.mx/sitio_internet/cfd/CartaPorte/CartaPorte20.xsd"
    Public Const XSD_CARTA_PORTE20 As String = "CartaPorte20.xsd"
    Public Const XSD_CAT_CARTA_PORTE20 As String = "catCartaPorte20.xsd"

    'LOCALES
    Public Const NAMESPACE_DIVIDENDOS As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/dividendos"
    Public Const SCHEMALOCATION_DIVIDENDOS As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/dividendos http://www.sat.gob.mx/esquemas/retencionpago/1/dividendos/dividendos.xsd"
    Public Const XSD_DIVIDENDOS As String = "dividendos.xsd"
    Public Const XSD_DIVIDENDOS_LCOATION As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/dividendos/dividendos.xsd"

    Public Const NAMESPACE_ENAJENACION_DE_ACCIONES As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/enajenaciondeacciones"
    Public Const SCHEMALOCATION_ENAJENACION_DE_ACCIONES As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/enajenaciondeacciones http://www.sat.gob.mx/esquemas/retencionpago/1/enajenaciondeacciones/enajenaciondeacciones.xsd"
    Public Const XSD_ENAJENACION_DE_ACCIONES As String = "enajenaciondeacciones.xsd"
    Public Const XSD_ENAJENACION_DE_ACCIONES_LOCATION As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/enajenaciondeacciones/enajenaciondeacciones.xsd"

    Public Const NAMESPACE_FIDEICOMISO As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/fideicomisonoempresarial"
    Public Const SCHEMALOCATION_FIDEICOMISO As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/fideicomisonoempresarial http://www.sat.gob.mx/esquemas/retencionpago/1/fideicomisonoempresarial/fideicomisonoempresarial.xsd"
    Public Const XSD_FIDEICOMISO As String = "fideicomisonoempresarial.xsd"
    Public Const XSD_FIDEICOMISO_LOCATION As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/fideicomisonoempresarial/fideicomisonoempresarial.xsd"

    Public Const NAMESPACE_INTERESES As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/intereses"
    Public Const SCHEMALOCATION_INTERESES As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/intereses http://www.sat.gob.mx/esquemas/retencionpago/1/intereses/intereses.xsd"
    Public Const XSD_INTERESES As String = "intereses.xsd"
    Public Const XSD_INTERESES_LOCATION As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/intereses/intereses.xsd"

    Public Const NAMESPACE_INTERESES_HIPOTECARIOS As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/intereseshipotecarios"
    Public Const SCHEMALOCATION_INTERESES_HIPOTECARIOS As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/intereseshipotecarios http://www.sat.gob.mx/esquemas/retencionpago/1/intereseshipotecarios/intereseshipotecarios.xsd"
    Public Const XSD_INTERESES_HIPOTECARIOS As String = "intereseshipotecarios.xsd"
    Public Const XSD_INTERESES_HIPOTECARIOS_LOCATION As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/intereseshipotecarios/intereseshipotecarios.xsd"

    Public Const NAMESPACE_OPERACIONES_CONDERIVADOS As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/operacionesconderivados"
    Public Const SCHEMALOCATION_OPERACIONES_CONDERIVADOS As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/operacionesconderivados http://www.sat.gob.mx/esquemas/retencionpago/1/operacionesconderivados/operacionesconderivados.xsd"
    Public Const XSD_OPERACIONES_CONDERIVADOS As String = "operacionesconderivados.xsd"
    Public Const XSD_OPERACIONES_CONDERIVADOS_LOCATION As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/operacionesconderivados/operacionesconderivados.xsd"

    Public Const NAMESPACE_PAGOS_EXTRANJEROS As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/pagosaextranjeros"
    Public Const SCHEMALOCATION_PAGOS_EXTRANJEROS As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/pagosaextranjeros http://www.sat.gob.mx/esquemas/retencionpago/1/pagosaextranjeros/pagosaextranjeros.xsd"
    Public Const XSD_PAGOS_EXTRANJEROS As String = "pagosaextranjeros.xsd"
    Public Const XSD_PAGOS_EXTRANJEROS_LOCATION As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/pagosaextranjeros/pagosaextranjeros.xsd"

    Public Const NAMESPACE_PLANES_DE_RETIRO As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/planesderetiro"
    Public Const SCHEMALOCATION_PLANES_DE_RETIRO As String = "http://www.sat.gob.mx/esquemas/retencionpago/1/planesderetiro http://www.sat.gob.mx/esquemas/retencionpago/1/planesderetiro/planesderetiro.xsd"
    Public Const XSD_PLANES_DE_RETIRO As String = "planesderetiro.xsd"

    '------------------------------------------------------------------------------------------------

    'APPLICATION
    Public Shared ReadOnly AppCompanyName As String = My.Application.Info.CompanyName
    Public Shared ReadOnly AppCopyright As String = My.Application.Info.Copyright
    ''' <summary>
    ''' AppPath is not ReadOnly, but every path field below is built from it once, during type
    ''' initialization. Changing AppPath later does not move ConfigFile, DbPath or the other
    ''' folders. The declaration order also matters: shared initializers run top to bottom, and if
    ''' AppPath were declared after them the others would be built from Nothing (ConfigFile would
    ''' become just "config.xml").
    ''' </summary>
    Public Shared AppPath As String = My.Application.Info.DirectoryPath & "\"
    Public Shared ReadOnly AppTitle As String = My.Application.Info.Title
    Public Shared ReadOnly AppVersion As String = My.Application.Info.Version.ToString

    ''' <summary>
    ''' LeerEntradaConfig and AgregarEntradaConfig both read and write this file.
    ''' </summary>
    Public Shared ReadOnly ConfigFile As String = AppPath & "config.xml"

    Public Shared ReadOnly DbPath As String = AppPath & "db\"

    Private Shared _Marca As String = ""
    Public Shared Property Marca() As String
        Get
            Return _Marca
        End Get
        Set(ByVal value As String)
            _Marca = value
        End Set
    End Property

    Public Shared SatPath As String = AppPath & "sat\"

    Public Shared TmpPath As String = AppPath & "tmp\"

    Public Shared XsdPath As String = AppPath & "xsd\"

    Public Shared XsltPath As String = AppPath & "xslt\"

    Public Shared XmlPath As String = AppPath & "xml\"

    Public Shared XmlCatalogsPath As String = AppPath & "xmlCatalogs\"

    Public Shared PdfPath As String = AppPath & "pdf\"

    Public Shared UpdatePath As String = AppPath & "update\"

    'CACHE (MEMORY)
    Public Shared Property Minutes2KeepObjectsInCache As Integer = 60

    'DEFAULT VALUES
    Public Shared Property NULLDATE As DateTime = New DateTime(1900, 1, 1, 0, 0, 0)

#Region "PUBLIC"
    ''' <summary>
    ''' Reads the column names once, then maps every row through GetObject with the same list. An
    ''' empty table gives an empty list, and a null table throws.
    ''' </summary>
    Public Shared Function DataTable2List(Of T As New)(dt As DataTable) As List(Of T)
        Dim list As New List(Of T)
        Dim colNames As New List(Of String)
        Dim col4Filter As DataColumn

        For Each col4Filter In dt.Columns
            colNames.Add(col4Filter.ColumnName)
        Next

        'Then here we filter by each row among all the rows
        list = dt.AsEnumerable.ToList.ConvertAll(Function(row) GetObject(Of T)(row, colNames))

        Return list
    End Function

    ''' <summary>
    ''' Builds one T from a row by matching each public property to a column, ignoring case.
    ''' Properties with no matching column keep their default value.
    ''' </summary>
    Public Shared Function GetObject(Of T As New)(row As DataRow, colNames As List(Of String)) As T
        Dim obj As New T
        Dim columnName As String = ""
        Dim value As String = ""
        Dim properties As Reflection.PropertyInfo() = GetType(T).GetProperties

        For Each prop As Reflection.PropertyInfo In properties
            ' ToLower on both sides makes "Precio" match a column named "precio". If two columns
            ' differ only in case, Find returns the first one.
            columnName = colNames.Find(Function(name) name.ToLower = prop.Name.ToLower)

            If Not String.IsNullOrEmpty(columnName) Then
                ' DBNull.ToString gives "", so null cells are skipped by the next check and the
                ' property keeps its default.
                value = row(columnName).ToString

                If Not String.IsNullOrEmpty(value) Then
                    ' For Nullable properties, "$" and "," are stripped before the conversion to
                    ' the underlying type. For example, "$1,250.50" into a Decimal? property
                    ' becomes "1250.50" and then 1250.5. Convert.ChangeType parses with the
                    ' current culture.
                    If Nullable.GetUnderlyingType(prop.PropertyType) IsNot Nothing Then
                        value = row(columnName).ToString.Replace("$", "").Replace(",", "")
                        prop.SetValue(obj, Convert.ChangeType(value, Type.GetType(Nullable.GetUnderlyingType(prop.PropertyType).ToString)), Nothing)
                    Else
                        ' Non-nullable properties only lose "%", so "16%" into a Decimal gives 16.
                        ' Here "$" or "," are left in and make the conversion throw.
                        value = row(columnName).ToString.Replace("%", "")
                        prop.SetValue(obj, Convert.ChangeType(value, Type.GetType(prop.PropertyType.ToString)), Nothing)
                    End If
                End If
            End If
        Next

        Return obj
    End Function

    ''' <summary>
    ''' Columns come from the runtime type of the first element, or from T when the list is empty,
    ''' so an empty list still yields the full column set. Nullable property types become columns of
    ''' their underlying type.
    ''' </summary>
    Public Shared Function List2DataTable(Of T)(l As List(Of T)) As DataTable

        Using dt As New DataTable

            Dim propertyInfos = If(l.Count = 0, GetType(T).GetProperties, l.First.GetType.GetProperties)

            For Each pi As Reflection.PropertyInfo In propertyInfos
                dt.Columns.Add(pi.Name, If(Nullable.GetUnderlyingType(pi.PropertyType), pi.PropertyType))
            Next

            For Each r As T In l

                Dim row As DataRow = dt.NewRow

                For Each pi As Reflection.PropertyInfo In propertyInfos

                    ' Each property is looked up on each element's own runtime type. Every element
                    ' must expose every property of the first element's type, or piSource is
                    ' Nothing here.
                    Dim piSource As Reflection.PropertyInfo = r.GetType.GetProperty(pi.Name)
                    ' Nothing becomes DBNull (NULL), since a DataRow cell can't hold Nothing.
                    row(pi.Name) = If(piSource.GetValue(r, Nothing), NULL)

                Next

                dt.Rows.Add(row)

            Next

            Return dt

        End Using

    End Function

    ''' <summary>
    ''' Loads the table with DataTable.ReadXml and maps it through DataTable2List. Any failure, such
    ''' as a missing file, bad XML, a missing schema or a failed conversion, returns Nothing rather
    ''' than an empty list, so callers must check for Nothing.
    ''' </summary>
    Public Shared Function XmlTable2List(Of T As New)(ByVal xmlTablePath As String) As List(Of T)
        Try

            Using dt As New DataTable
                dt.ReadXml(xmlTablePath)
                Return DataTable2List(Of T)(dt)
            End Using

        Catch

            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' Expresses the inclusive span between two dates as a REGEX_ANTIGUEDAD string, using average
    ''' lengths of 365.25 days per year and 30.4375 days per month. The argument order doesn't
    ''' matter. Any exception gives "P0D".
    ''' </summary>
    Public Shared Function DateDiff2(date1 As DateTime, date2 As DateTime) As String
        Try
            Dim result As String = "P"
            Dim totalDays As Decimal = Decimal.Zero
            Dim y As Integer = 0
            Dim m As Integer = 0
            Dim d As Integer = 0

            If date1 > date2 Then
                Dim temp As DateTime = date2
                date2 = date1
                date1 = temp
            End If

            ' Adding one day makes the end date count, so the same start and end date give 1 day
            ' ("P1D").
            date2 = date2.AddDays(1)
            totalDays = CDec2(Math.Truncate(date2.Subtract(date1).TotalDays), 0)

            ' Worked example: 2020-01-01 to 2020-03-15 gives 75 days. Years are trunc(75 / 365.25)
            ' = 0, months are trunc(75 / 30.4375) = 2 with 14.125 days left, and days are 14, so
            ' the result is "P2M14D".
            y = CInt2(Math.Truncate(Convert.ToDouble(totalDays) / 365.25), 0)
            totalDays = CDec2(Convert.ToDouble(totalDays) - y * 365.25)

            m = CInt2(Math.Truncate(Convert.ToDouble(totalDays) / 30.4375), 0)
            totalDays = CDec2(Convert.ToDouble(totalDays) - m * 30.4375)

            ' The day remainder is always below 30.4375, so d is at most 30 and fits the D range
            ' of the pattern.
            d = CInt2(Math.Truncate(totalDays), 0)

            If y > 0 Then
                result = String.Format("{0}{1}Y", result, y)
            End If

            If m > 0 Then
                result = String.Format("{0}{1}M", result, m)
            End If

            ' Zero years or months are left out, but days are always written. A span of exactly
            ' 366 days (2020-01-01 to 2020-12-31) gives "P1Y0D".
            result = String.Format("{0}{1}D", result, d)

            Return result

        Catch ex As Exception

            Return "P0D"

        End Try
    End Function

    ''' <summary>
    ''' Returns True when the seniority written in antiguedad does not exceed the real inclusive
    ''' span from inicio to fin. antiguedad must have the REGEX_ANTIGUEDAD shape. Without the
    ''' expected letters, IndexOf returns -1 and Substring or Convert.ToInt32 throws.
    ''' </summary>
    Public Shared Function CalcTotalDays(inicio As DateTime, fin As DateTime, antiguedad As String) As Boolean
        Dim y As String = ""
        Dim _y As Integer = 0
        Dim m As String = ""
        Dim _m As Integer = 0
        Dim d As String = ""
        Dim _d As Integer = 0
        Dim first As Integer = 0
        Dim last As Integer = 0

        fin = fin.AddDays(1)

        ' Years are the digits between "P" and "Y".
        If antiguedad.Contains("Y") Then
            first = antiguedad.IndexOf("P") + 1
            last = antiguedad.IndexOf("Y")
            y = antiguedad.Substring(first, last - first)
            _y = Convert.ToInt32(y)
        Else
            _y = 0
        End If

        ' Months are read after "Y" when there is one, otherwise after "P".
        If antiguedad.Contains("Y") Then
            first = antiguedad.IndexOf("Y") + 1
            If antiguedad.Contains("M") Then
                last = antiguedad.IndexOf("M")
                m = antiguedad.Substring(first, last - first)
                _m = Convert.ToInt32(m)
            Else
                _m = 0
            End If
        Else
            If Not antiguedad.Contains("Y") Then
                If antiguedad.Contains("M") Then
                    first = antiguedad.IndexOf("P") + 1
                    last = antiguedad.IndexOf("M")
                    m = antiguedad.Substring(first, last - first)
                    _m = Convert.ToInt32(m)
                Else
                    _m = 0
                End If
            End If
        End If

        ' The week form "P<n>W" has no Y or M, so years and months stay 0 and the days become n *
        ' 7. For example, "P10W" gives 70 days.
        If antiguedad.Contains("W") Then
            first = antiguedad.IndexOf("P") + 1
            last = antiguedad.IndexOf("W")
            _d = Convert.ToInt32(antiguedad.Substring(first, last - first)) * 7
        ElseIf antiguedad.Contains("M") Then
            first = antiguedad.IndexOf("M") + 1
            last = antiguedad.IndexOf("D")
            d = antiguedad.Substring(first, last - first)
            _d = Convert.ToInt32(d)
        Else
            If antiguedad.Contains("Y") Then
                first = antiguedad.IndexOf("Y") + 1
                last = antiguedad.IndexOf("D")
                d = antiguedad.Substring(first, last - first)
                _d = Convert.ToInt32(d)
            Else
                first = antiguedad.IndexOf("P") + 1
                last = antiguedad.IndexOf("D")
                d = antiguedad.Substring(first, last - first)
                _d = Convert.ToInt32(d)
            End If
        End If

        ' As in DateDiff2, fin was moved one day ahead so the span is inclusive.
        Dim totalDays As Decimal = CDec2(Math.Truncate(fin.Subtract(inicio).TotalDays), 0)
        ' The remainder after whole average months is taken. If its fraction is 0.5 or more, the
        ' real span is reduced by one day.
        Dim module2 As Decimal = CDec2(Convert.ToDouble(totalDays) Mod 30.4375)
        Dim dec As Decimal = module2 - Math.Truncate(module2)

        If Convert.ToDouble(dec) >= 0.5 Then
            totalDays = totalDays - 1
        End If

        ' Example: inicio 2020-01-01, fin 2020-03-15 and "P2M14D". The real span is 75 days, and
        ' 75 mod 30.4375 = 14.125 has a fraction below 0.5, so it stays 75. The claimed days are
        ' trunc(2 * 30.4375 + 14) = 74, and 74 <= 75, so the result is True.
        Dim tdcp As Decimal = CDec2(Math.Truncate(_y * 365.25 + _m * 30.4375 + _d), 0)

        If tdcp <= totalDays Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Uses the text after the underscore in the enum name as the format. ISO8601Sortable_s becomes
    ''' "s" and LongMonthName_MMMM becomes "MMMM". A single character is read as a standard format,
    ''' so "d" gives the short date, not the day number.
    ''' </summary>
    Public Shared Function Date2Str([date] As DateTime, frmt As DateFrmt) As String
        Dim first As Integer = frmt.ToString.IndexOf("_", StringComparison.Ordinal)
        Dim last As Integer = frmt.ToString.Length
        Dim f As String = frmt.ToString.Substring(first + 1, last - first - 1)
        Return [date].ToString(f)
    End Function

    Public Shared Function Date2Str([date] As DateTime, frmt As String) As String
        Return [date].ToString(frmt)
    End Function

    Public Shared Function LastDayOfMonth([date] As DateTime) As DateTime
        ' DateSerial normalizes out-of-range parts. Day 0 of the next month is the last day of
        ' this month, and month 13 rolls into January of the next year. For example, 2024-02-10
        ' gives DateSerial(2024, 3, 0) = 2024-02-29.
        Return DateSerial([date].Year, [date].Month + 1, 0)
    End Function

    Public Shared Function LastDayOfMonth(year As Integer, month As Integer) As DateTime
        Return DateSerial(year, month + 1, 0)
    End Function

    ''' <summary>
    ''' Win32 connectivity check. The flags it writes back are ignored by InternetIsAvailable.
    ''' </summary>
    <DllImport("wininet.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Private Shared Function InternetGetConnectedState(
   ByRef lpdwFlags As Integer,
   ByVal dwReserved As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Uses the wininet check first. Only when the DLL can't be found does it fall back to asking
    ''' whether any network interface is up, which does not prove internet access.
    ''' </summary>
    Public Shared ReadOnly Property InternetIsAvailable() As Boolean
        Get
            Dim i As Integer = 0
            Try
                Return InternetGetConnectedState(i, 0)
            Catch ex As DllNotFoundException
                Return Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Console.Beep only accepts frequencies from 37 to 32767 Hz and throws outside that range.
    ''' </summary>
    Public Shared Sub BeepCust(freq As Integer, duration As Integer)
        Console.Beep(freq, duration)
    End Sub

    Public Shared Sub BeepHi()
        Console.Beep(2000, 50)
    End Sub

    ''' <summary>
    ''' This low, long tone is also played by ErrHandler before its message box.
    ''' </summary>
    Public Shared Sub BeepLo()
        Console.Beep(300, 500)
    End Sub

    ''' <summary>
    ''' Resets the cursor on every control of the form, recursively, skipping WebBrowser controls
    ''' and everything inside them. The final DoEvents lets the change paint before the caller
    ''' continues on the UI thread.
    ''' </summary>
    Public Shared Sub CursorDefault(ByVal frm As Form)
        For Each aControl As Control In frm.Controls
            If aControl.GetType IsNot GetType(WebBrowser) Then
                RecCursorDefault(aControl)
            End If
        Next
        DoEvents()
    End Sub

    ''' <summary>
    ''' Mirror of CursorDefault that sets the wait cursor. Call it before long work on the UI thread
    ''' and pair it with CursorDefault afterwards.
    ''' </summary>
    Public Shared Sub CursorWait(ByVal frm As Form)
        For Each aControl As Control In frm.Controls
            If aControl.GetType IsNot GetType(WebBrowser) Then
                RecCursorWait(aControl)
            End If
        Next
        DoEvents()
    End Sub

    Public Shared Sub DoEvents()
        Application.DoEvents()
    End Sub

    Public Shared Sub MB(ByVal msg As String)
        ' CStr2 turns Nothing into "" and trims the text before it is shown. The same applies to
        ' every MB helper below.
        MsgBox(CStr2(msg), MsgBoxStyle.Information, "INFO")
    End Sub

    Public Shared Function MBOkCancel(ByVal msg As String) As MsgBoxResult
        Return MsgBox(CStr2(msg), MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "INFO")
    End Function

    Public Shared Function MBAbortRetryIgnore(ByVal msg As String) As MsgBoxResult
        Return MsgBox(CStr2(msg), MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "INFO")
    End Function

    Public Shared Function MBYesNoCancel(ByVal msg As String) As MsgBoxResult
        ' The style values add up: OkCancel (1) + AbortRetryIgnore (2) = 3, which is the
        ' YesNoCancel button set. Question adds the icon.
        Return MsgBox(CStr2(msg), MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "INFO")
    End Function

    Public Shared Function MBYesNo(ByVal msg As String) As MsgBoxResult
        Return MsgBox(CStr2(msg), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "INFO")
    End Function

    Public Shared Function MBRetryCancel(ByVal msg As String) As MsgBoxResult
        ' The style values add up: OkCancel (1) + YesNo (4) = 5, which is the RetryCancel button
        ' set.
        Return MsgBox(CStr2(msg), MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "INFO")
    End Function

    Public Shared Sub MBCritical(ByVal msg As String)
        MsgBox(CStr2(msg), MsgBoxStyle.Critical, "INFO")
    End Sub

    Public Shared Sub MBExclamation(ByVal msg As String)
        MsgBox(CStr2(msg), MsgBoxStyle.Exclamation, "INFO")
    End Sub

    ''' <summary>
    ''' Shows a beep and a message box for ex. An exception whose type is named Warning (any case)
    ''' is shown as an exclamation-style "ADVERTENCIA". Anything else is shown as a critical
    ''' "ERROR".
    ''' </summary>
    Public Shared Sub ErrHandler(ByVal ex As Exception, Optional ByVal extraMsg As String = "")
        Dim st As StackTrace = New StackTrace(ex, True)
        ' The last frame of an exception's trace is the method that caught it, so the debug info
        ' names the catching method rather than the throw site. ex must have been thrown, so that
        ' its trace has at least one frame.
        Dim fn As Integer = st.FrameCount - 1
        Dim cn As String = st.GetFrame(fn).GetMethod.ReflectedType.Name
        Dim mn As String = st.GetFrame(fn).GetMethod.Name
        ' This is 0 when no debug symbols are available for that frame.
        Dim ln As Integer = st.GetFrame(fn).GetFileLineNumber
        Dim sb As New System.Text.StringBuilder
        Dim msg As String = ex.Message.Trim
        Dim style As MsgBoxStyle = MsgBoxStyle.OkOnly

        ' A trailing period is added when missing. An empty message becomes ".".
        If Not Right2(msg, 1) = "." Then
            msg = msg & "."
        End If

        Select Case ex.GetType.Name.ToLower
            Case "warning"
                sb.Append("ADVERTENCIA:").AppendLine()
                sb.Append(msg)
                style = MsgBoxStyle.Exclamation
            Case Else
                sb.Append("ERROR:").AppendLine()
                sb.Append(msg)
                style = MsgBoxStyle.Critical
        End Select

        If ShowDebugInfo = True Then
            sb.AppendLine().AppendLine()
            sb.Append("DEBUG INFO:").AppendLine()
            sb.Append("Class = ").Append(cn).AppendLine()
            sb.Append("Method = " & mn).AppendLine()
            sb.Append("Line = ").Append(CInt2(ln))
        End If

        BeepLo()
        MsgBox(sb.ToString, style, "ERROR HANDLER")
    End Sub
#End Region

#Region "PRIVATE"
    ''' <summary>
    ''' Walks the child tree depth-first. Calling DoEvents after each child keeps the UI painting
    ''' during long walks.
    ''' </summary>
    Private Shared Sub RecCursorDefault(ByRef ctrl As Control)
        ctrl.Cursor = Cursors.Default
        For Each aControl As Control In ctrl.Controls
            If aControl.GetType IsNot GetType(WebBrowser) Then
                RecCursorDefault(aControl)
                DoEvents()
            End If
        Next
    End Sub

    Private Shared Sub RecCursorWait(ByRef ctrl As Control)
        ctrl.Cursor = Cursors.WaitCursor
        For Each aControl As Control In ctrl.Controls
            If aControl.GetType IsNot GetType(WebBrowser) Then
                RecCursorWait(aControl)
                DoEvents()
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Waits by spinning on DoEvents instead of blocking the thread. The UI stays responsive, but
    ''' events such as clicks can run re-entrantly during the wait, and the loop keeps a CPU core
    ''' busy.
    ''' </summary>
    Public Shared Sub Sleep(ms As Integer)
        Dim sw As New Stopwatch
        sw.Start()
        Do While sw.ElapsedMilliseconds < ms
            DoEvents()
        Loop
        sw.Stop()
    End Sub

    ''' <summary>
    ''' In the templates, {0} is the node and {1} the attribute or sub-node. NodeRequired and
    ''' WrongNumberOfNodes ignore attr. An unlisted value gives "".
    ''' </summary>
    Public Shared Function FormatErrorMsg(node As String, attr As String, msgType As ValidationErrType) As String
        Dim errString As String = ""

        Select Case msgType
            Case ValidationErrType.AttributeIsEmpty
                errString = String.Format("El atributo {1} del nodo {0} es vacio.", node, attr)

            Case ValidationErrType.AttributeNeedsToBeTrimmed
                errString = String.Format("El atributo {1} del nodo {0} contiene espacio(s) al inicio o/y al final.", node, attr)

            Case ValidationErrType.AttrRequired
                errString = String.Format("El atributo {1} del nodo {0} es requerido.", node, attr)

            Case ValidationErrType.AttrNotRequired
                errString = String.Format("El atributo {1} del nodo {0} no es requerido.", node, attr)

            Case ValidationErrType.AttrNotPermitted
                errString = String.Format("El atributo {1} del nodo {0} no debe estar presente.", node, attr)

            Case ValidationErrType.AttrNotInCatalog
                errString = String.Format("El atributo {1} del nodo {0} no se ha encontrado en el catálogo.", node, attr)

            Case ValidationErrType.Invalido
                errString = String.Format("El atributo {1} del nodo {0} es inválido.", node, attr)

            Case ValidationErrType.MultipleDefinitions
                errString = String.Format("El elemento {1} del nodo {0} se ha encontrado más de una vez.", node, attr)

            Case ValidationErrType.NodeRequired
                errString = String.Format("El nodo {0} es requerido.", node)

            Case ValidationErrType.NodeNotRequired
                errString = String.Format("El sub-nodo {1} del nodo {0} no es requerido.", node, attr)

            Case ValidationErrType.NodeNotPermitted
                errString = String.Format("El nodo {1} del nodo {0} no debe estar presente.", node, attr)

            Case ValidationErrType.WrongFormat
                errString = String.Format("El atributo {1} del nodo {0} tiene un formato incorrecto.", node, attr)

            Case ValidationErrType.WrongNumberOfDecimals
                errString = String.Format("El atributo {1} del nodo {0} debe tener hasta la cantidad de decimales que soporte la moneda.", node, attr)

            Case ValidationErrType.WrongValue
                errString = String.Format("El atributo {1} del nodo {0} es incorrecto.", node, attr)

            Case ValidationErrType.WrongNumberOfNodes
                errString = String.Format("El número de sub-nodos del nodo {0} es incorrecto.", node)

            Case Else
                errString = ""

        End Select

        Return errString
    End Function

    'CAST UTILITIES
    Public Shared Function CBool2(ByVal obj As Object) As Boolean
        ' Returning Nothing from a Boolean function yields False, so Nothing maps to False. Other
        ' values go through CBool and can throw.
        If obj Is Nothing Then Return Nothing
        Return CBool(obj)
    End Function

    Public Shared Function CDate2(ByVal obj As Object) As DateTime
        ' Nothing yields DateTime.MinValue (the default of Date). Other values go through CDate.
        If obj Is Nothing Then Return Nothing
        Return CDate(obj)
    End Function

    Public Shared Function CDate2YYYYMMDD(ByVal obj As DateTime) As String
        ' Comparing a DateTime to Nothing tests for DateTime.MinValue, so the default date gives
        ' "" instead of "00010101".
        If obj = Nothing Then Return ESTR
        Return obj.ToString("yyyyMMdd")
    End Function

    ''' <summary>
    ''' Nothing and values whose string form is "" give returnValue. Anything else goes through CDec
    ''' and throws if it can't be converted.
    ''' </summary>
    Public Shared Function CDec2(ByVal obj As Object, Optional ByVal returnValue As Decimal = 0) As Decimal

        If obj Is Nothing Then Return returnValue
        If CStr(obj) = ESTR Then Return returnValue

        Return CDec(obj)
    End Function

    Public Shared Function CDec0(ByVal obj As Object) As Decimal
        Dim dec As Decimal = CDec2(obj)
        If dec = DEFAULT_DECIMAL Then Return 0
        Return dec
    End Function

    ''' <summary>
    ''' Any failure, including Nothing, gives 0. Unlike CInt2 and CDec2, this never throws.
    ''' </summary>
    Public Shared Function CDbl2(ByVal obj As Object) As Double
        Try
            If obj Is Nothing Then Throw New Exception
            Return CDbl(obj)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' CInt uses banker's rounding: 2.5 gives 2 and 3.5 gives 4. Only Nothing maps to retOnErr, and
    ''' unconvertible values throw.
    ''' </summary>
    Public Shared Function CInt2(ByVal obj As Object, Optional ByVal retOnErr As Integer = 0) As Integer
        If obj Is Nothing Then Return retOnErr
        Return CInt(obj)
    End Function

    ''' <summary>
    ''' Steps run in a fixed order: tabs, line feeds and carriage returns become spaces, then the
    ''' characters are mapped one to one, then runs of spaces collapse and the ends are trimmed. For
    ''' example, CleanStr("a" &amp; vbTab &amp; "b  c", "b", "x") gives "a x c". Nothing, empty or
    ''' all-space input gives "".
    ''' </summary>
    Public Shared Function CleanStr(s As String, Optional charsToReplace As String = "", Optional replaceWith As String = "", Optional tab As Boolean = True, Optional lf As Boolean = True, Optional cr As Boolean = True, Optional doubleSpaces As Boolean = True) As String
        If Not CStr2(s) = ESTR Then
            If tab = True Then s = s.Replace(vbTab, Space(1))
            If lf = True Then s = s.Replace(vbLf, Space(1))
            If cr = True Then s = s.Replace(vbCr, Space(1))
            If Not (charsToReplace = ESTR And replaceWith = ESTR) Then
                ' The i-th character of charsToReplace becomes the i-th character of replaceWith.
                ' Giving only one of the two strings also makes the lengths differ and throws.
                If Not charsToReplace.Length = replaceWith.Length Then
                    Throw New Exception("The parameters charsToReplace and replaceWith must have the same number of characters.")
                End If
                For i As Integer = 0 To charsToReplace.Length - 1 Step 1
                    s = s.Replace(charsToReplace(i), replaceWith(i))
                Next
            End If
            ' Splitting on single spaces and dropping the empty pieces collapses any run of spaces
            ' into one.
            If doubleSpaces = True Then s = String.Join(Space(1), s.Split(New String() {Space(1)}, StringSplitOptions.RemoveEmptyEntries))
            Return s.Trim
        End If
        Return ESTR
    End Function

    Public Shared Function CStr2(ByVal obj As Object, Optional ByVal returnValue As String = ESTR) As String
        If obj Is Nothing Then Return returnValue
        ' A Guid is returned through ToString before CStr, which can't convert a Guid.
        If TypeOf (obj) Is Guid Then Return obj.ToString

        ' Only exactly "" returns returnValue. Text made only of spaces passes this check and
        ' trims to "", so CStr2("   ", "N/A") gives "".
        If CStr(obj) = ESTR Then Return returnValue

        Return CStr(obj).Trim
    End Function

    ''' <summary>
    ''' Returns -1 for Nothing, so an empty string (0) can be told apart from no string.
    ''' </summary>
    Public Shared Function StringLen(str As String) As Integer
        Try
            If str Is Nothing Then Return -1
            Return Len(str)
        Catch
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' The value is rounded with banker's rounding before formatting. The format is the currency
    ''' prefix, ",##0." and decDigits zeros. The separators follow the current culture. With the
    ''' defaults, 1234.5 gives "1234.50". With useGroupSeparator the pattern becomes "#,,##0.00",
    ''' whose comma between placeholders groups thousands: "1,234.50".
    ''' </summary>
    Public Shared Function Dec2Str(decValue As Decimal, Optional decDigits As Integer = 2, Optional currencySymbol As String = "", Optional useGroupSeparator As Boolean = False) As String
        decValue = Round(decValue, decDigits)
        Dim s As String = ",##0."
        If useGroupSeparator Then s = "#," & s
        Return String.Format("{0:" & currencySymbol & s & StrDup(decDigits, "0") & "}", decValue)
    End Function

    ''' <summary>
    ''' Both arguments go through CDec2, so Nothing or "" counts as 0. A zero divisor throws. The
    ''' result is an Integer when quotientAsInteger is set, otherwise a Decimal.
    ''' </summary>
    Public Shared Function Divide(dividend As Object, divisor As Object, Optional quotientAsInteger As Boolean = False) As Object
        Dim num As Decimal = CDec2(dividend)
        Dim den As Decimal = CDec2(divisor)

        If den = 0 Then Throw New Exception

        Dim cnt As Decimal = num / den

        ' CInt rounds half to even: 7 / 2 = 3.5 gives 4, but 5 / 2 = 2.5 gives 2.
        If quotientAsInteger Then Return CInt(cnt)

        Return cnt
    End Function

    Public Shared Function Left2(str As String, length As Integer) As String
        ' The VB Left, Mid and Right functions accept Nothing as "" and clamp lengths past the
        ' end. Mid counts from 1.
        Return Left(str, length)
    End Function

    Public Shared Function Mid2(str As String, start As Integer, length As Integer) As String
        Return Mid(str, start, length)
    End Function

    Public Shared Function Right2(str As String, length As Integer) As String
        Return Right(str, length)
    End Function

    Public Shared Function Round(ByVal value As Decimal, ByVal decimals As Integer) As Decimal
        ' Decimal Math.Round defaults to round-half-even, so 2.345 at 2 decimals gives 2.34 and
        ' 2.355 gives 2.36.
        Return Math.Round(value, decimals)
    End Function

    ''' <summary>
    ''' Unlocks a fresh Chilkat Crypt2 on each call and encodes as UTF-8. An unlock failure throws
    ''' with Chilkat's error text. Bytes2Str is the reverse.
    ''' </summary>
    Public Shared Function Str2Bytes(str As String) As Byte()
        Using crypt As New Chilkat.Crypt2
            If Not crypt.UnlockComponent(CHILKAT_CRYPT_UNLOCK_CODE) Then
                Throw New Exception(crypt.LastErrorText)
            End If
            Return crypt.StringToBytes(str, "utf-8")
        End Using
    End Function

    Public Shared Function Bytes2Str(bytes As Byte()) As String
        Using crypt As New Chilkat.Crypt2
            If Not crypt.UnlockComponent(CHILKAT_CRYPT_UNLOCK_CODE) Then
                Throw New Exception(crypt.LastErrorText)
            End If
            Return crypt.BytesToString(bytes, "utf-8")
        End Using
    End Function

    ''' <summary>
    ''' Counts the characters after a single ".". For example, "1.50" gives 2 (trailing zeros
    ''' count), "12" gives 0 and "1.2.3" gives 0. For non-string input the text comes from CStr2, so
    ''' the decimal separator follows the current culture.
    ''' </summary>
    Public Shared Function GetNumberOfDecimals(obj As Object) As Integer
        Dim cnt As String() = CStr2(obj).Split("."c)
        Select Case cnt.Length
            Case 2
                Return cnt(1).Length
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Builds a QR code image of value with fixed settings: error correction level Q and QR version
    ''' 8. The registration name and key come from the constants above.
    ''' </summary>
    Public Shared Function BarcodeImage(value As String) As Drawing.Image

        Using barcode = New Bytescout.BarCode.Barcode()

            With barcode

                .RegistrationName = BYTESCOUT_BARCODE_REGISTRATION_NAME
                .RegistrationKey = BYTESCOUT_BARCODE_REGISTRATION_KEY

                .Symbology = Bytescout.BarCode.SymbologyType.QRCode

                .Value = value

                With .Options
                    .QRErrorCorrectionLevel = Bytescout.BarCode.QRErrorCorrectionLevel.Level_Q
                    .QREncodeHint = Bytescout.BarCode.QREncodeHint.None
                    .QRVersion = 8
                End With

                Return .GetImage()

            End With

        End Using

    End Function

    ''' <summary>
    ''' Writes int in base 36 using digits 0-9 then A-Z, left-padded to 5 characters. The upper
    ''' limit 60,466,175 is 36^5 - 1 ("ZZZZZ"), the largest number that fits in five digits. For
    ''' example, 36 gives "00010" and 0 gives "00000", since the loop never runs.
    ''' </summary>
    Public Shared Function Int2ConfirmationNo(int As Integer) As String
        If int < 0 OrElse int > 60466175 Then Throw New Exception("El valor debe ser mayor o igual a 0 y menor o igual a 60,466,175.")

        Dim r As String = ESTR
        Dim digits As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        While int > 0
            ' Each pass puts the lowest base-36 digit in front of the result: 37 gives "1" and
            ' then "11".
            r = String.Format("{0}{1}", digits(int Mod 36), r)
            int \= 36
        End While

        Return r.PadLeft(5, "0"c)
    End Function

    ''' <summary>
    ''' Any failure, including Nothing or text that isn't an integer, gives retOnErr.
    ''' Convert.ToInt64 rounds doubles half to even.
    ''' </summary>
    Public Shared Function CInt642(ByVal obj As Object, Optional ByVal retOnErr As Long = 0) As Long
        Try
            If obj Is Nothing Then Throw New Exception
            Return Convert.ToInt64(obj)
        Catch ex As Exception
            Return retOnErr
        End Try
    End Function

    ''' <summary>
    ''' Spells the integer part in English words, followed by the currency name and the cents as
    ''' "nn/100 CODE". The sign is dropped, and errors are shown through ErrHandler and return "".
    ''' For example, "1234.5" gives "ONE THOUSAND TWO HUNDRED AND THIRTY FOUR PESOS, 50/100 MXN".
    ''' </summary>
    Public Shared Function Number2WordsENG(ByVal sNum As String, Optional ByVal sMoney As String = "MXN") As String
        Try
            If Not IsNumeric(sNum) Then Throw New Exception("The number is invalid.")

            Dim intPart As String = ""
            Dim decPart As String = ""

            If sNum.Contains(".") Then
                ' A leading dot such as ".75" gives an integer part of "0". The fraction is kept
                ' as "0.<digits>" for the cents step.
                intPart = If(Left2(sNum, sNum.IndexOf(".")) = ESTR, "0", Left2(sNum, sNum.IndexOf(".")))
                decPart = "0." & Right2(sNum, sNum.Length - sNum.IndexOf(".") - 1)
            Else
                intPart = sNum
                decPart = "0"
            End If

            intPart = intPart.Replace("-", ESTR)

            If intPart.Length > 18 Then Throw New Exception("The integer part of the number is limited to 18 digits.")

            ' Padding to 18 digits lets the loop cut six groups of three from the left,
            ' quadrillions first. "1234" becomes b = {0, 0, 0, 0, 1, 234}.
            intPart = intPart.PadLeft(18, "0"c)

            Dim b(5) As Integer

            For i As Integer = 1 To 18 Step 3
                ' i = 1, 4, 7, 10, 13, 16 gives i \ 3 = 0 to 5, one index per group.
                b(i \ 3) = CInt2(Mid2(intPart, i, 3))
            Next i

            Dim unidades() As String = {"", "ONE ", "TWO ", "THREE ", "FOUR ", "FIVE ", "SIX ", "SEVEN ", "EIGHT ", "NINE ",
                                        "TEN ", "ELEVEN ", "TWELVE ", "THIRTEEN ", "FOURTEEN ", "FIFTEEN ", "SIXTEEN ",
                                        "SEVENTEEN ", "EIGHTEEN ", "NINETEEN "}

            Dim decenas() As String = {"", "", "TWENTY ", "THIRTY ", "FORTY ", "FIFTY ", "SIXTY ", "SEVENTY ", "EIGHTY ",
                                       "NINETY "}

            Dim centenas() As String = {"", "ONE HUNDRED ", "TWO HUNDRED ", "THREE HUNDRED ", "FOUR HUNDRED ",
                                        "FIVE HUNDRED ", "SIX HUNDRED ", "SEVEN HUNDRED ", "EIGHT HUNDRED ",
                                        "NINE HUNDRED "}

            Dim escalas() As String = {"QUADRILLION ", "TRILLION ", "BILLION ", "MILLION ", "THOUSAND ", ""}

            Dim strTxt As String = ""

            For i As Integer = 0 To 5 Step 1
                If b(i) = 0 Then Continue For

                Dim aux As Integer = b(i) \ 100
                Dim t As String = ""
                Dim u As Integer = (b(i) - aux * 100) \ 10
                Dim d As Integer = b(i) - aux * 100 - u * 10
                ' c is the last two digits. Values up to 19 use the unidades table directly.
                ' Higher values combine a tens word with a units word, as with 34 giving "THIRTY
                ' FOUR ".
                Dim c As Integer = b(i) Mod 100

                If aux <> 0 Then
                    t += centenas(aux)
                    If c <> 0 Then
                        ' "AND " joins the hundreds to a nonzero remainder, so 234 gives "TWO
                        ' HUNDRED AND THIRTY FOUR ".
                        t += "AND "
                    End If
                End If

                If c <= 19 Then
                    t += unidades(c)
                Else
                    If c > 19 Then
                        t += decenas(u) + unidades(d)
                    End If
                End If

                t += escalas(i)

                strTxt += t
            Next

            Dim strMoneda As String = ESTR
            ' The padded integer part is read as a number only to decide between singular and
            ' plural. Only exactly 1 is singular.
            Dim intValue As Double = CDbl2(intPart)

            Select Case sMoney.ToUpper()
                Case "CAD"
                    strMoneda = "CANADIAN DOLLAR"

                    If Not intValue = 1 Then
                        strMoneda += "S"
                    End If

                Case "EUR"
                    strMoneda = "EURO"

                    If Not intValue = 1 Then
                        strMoneda += "S"
                    End If

                Case "JPY"
                    strMoneda = "JAPANESE YEN"

                    If Not intValue = 1 Then
                        strMoneda += "S"
                    End If

                Case "MXN"
                    strMoneda = "PESO"

                    If Not intValue = 1 Then
                        strMoneda += "S"
                    End If

                Case "USD"
                    strMoneda = "AMERICAN DOLLAR"

                    If Not intValue = 1 Then
                        strMoneda += "S"
                    End If

                ' An unlisted code leaves the currency name empty, so the tail becomes ", 50/100 "
                ' followed by the code as passed.
                Case Else
                    strMoneda = strMoneda.ToUpper

            End Select

            ' Cents are truncated, not rounded: "10.999" gives 99 and "10.5" gives 50.
            decPart = strMoneda & ", " & Math.Truncate(100 * CDec2(decPart)).ToString("00") & "/100 " & sMoney

            If strTxt = ESTR Then
                Return "ZERO " & decPart
            Else
                Return strTxt & decPart
            End If
        Catch ex As Exception
            ErrHandler(ex)
            Return ESTR
        End Try
    End Function

    ''' <summary>
    ''' Spanish counterpart of Number2WordsENG that follows Spanish number grammar and the long
    ''' scale (millón, mil millones, billón). For example, "2021" gives "DOS MIL VEINTIUN PESOS,
    ''' 00/100 MXN".
    ''' </summary>
    Public Shared Function Number2WordsSPA(ByVal sNum As String, Optional ByVal sMoney As String = "MXN") As String
        Try
            If Not IsNumeric(sNum) Then Throw New Exception("El número es inválido.")

            Dim intPart As String = ""
            Dim decPart As String = ""

            If sNum.Contains(".") Then
                intPart = If(Left2(sNum, sNum.IndexOf(".")) = ESTR, "0", Left2(sNum, sNum.IndexOf(".")))
                decPart = "0." & Right2(sNum, sNum.Length - sNum.IndexOf(".") - 1)
            Else
                intPart = sNum
                decPart = "0"
            End If

            intPart = intPart.Replace("-", ESTR)

            If intPart.Length > 18 Then Throw New Exception("La parte entera del número está limitada a 18 dígitos.")

            intPart = intPart.PadLeft(18, "0"c)

            Dim b(5) As Integer

            For i As Integer = 1 To 18 Step 3
                b(i \ 3) = CInt2(Mid2(intPart, i, 3))
            Next i

            Dim unidades() As String = {"", "UN ", "DOS ", "TRES ", "CUATRO ", "CINCO ", "SEIS ", "SIETE ", "OCHO ", "NUEVE ",
                                        "DIEZ ", "ONCE ", "DOCE ", "TRECE ", "CATORCE ", "QUINCE ", "DIECISEIS ",
                                        "DIECISIETE ", "DIECIOCHO ", "DIECINUEVE "}

            Dim decenas() As String = {"", "", "VEINTE ", "TREINTA ", "CUARENTA ", "CINCUENTA ", "SESENTA ", "SETENTA ",
                                       "OCHENTA ", "NOVENTA "}

            Dim centenas() As String = {"", "CIEN ", "DOSCIENTOS ", "TRESCIENTOS ", "CUATROCIENTOS ", "QUINIENTOS ",
                                        "SEISCIENTOS ", "SETECIENTOS ", "OCHOCIENTOS ", "NOVECIENTOS "}

            Dim strTxt As String = ""

            For i As Integer = 0 To 5
                If b(i) = 0 Then Continue For

                Dim aux As Integer = b(i) \ 100
                Dim t As String = ""
                Dim u As Integer = (b(i) - aux * 100) \ 10
                Dim d As Integer = b(i) - aux * 100 - u * 10
                Dim c As Integer = b(i) Mod 100

                ' Spanish writes "CIEN" for exactly 100 and "CIENTO" when a remainder follows, as
                ' in 105 giving "CIENTO CINCO ".
                Select Case True
                    Case aux = 1 AndAlso c = 0
                        t += "CIEN "
                    Case aux = 1 AndAlso c > 0
                        t += "CIENTO "
                    Case Else
                        t += centenas(aux)
                End Select

                Select Case True
                    Case c <= 19
                        t += unidades(c)
                    Case c = 20
                        t += "VEINTE "
                    ' Twenty-one to twenty-nine are single words, so 25 gives "VEINTICINCO " and
                    ' 21 gives "VEINTIUN ".
                    Case c > 20 AndAlso c < 30 ' c = 20 terminó arriba.
                        t += "VEINTI" + unidades(d)
                    Case c > 29
                        If d = 0 Then
                            t += decenas(u)
                        Else
                            ' From 31 up, tens and units are joined by "Y ", as in 45 giving
                            ' "CUARENTA Y CINCO ".
                            t += decenas(u) + "Y " + unidades(d)
                        End If
                End Select

                ' Groups 0 and 2 are the thousands of billones and of millones. A lone 1 drops "UN
                ' " so the text reads "MIL" rather than "UN MIL". When the next group is 0, that
                ' group is skipped and never writes its scale word, so the full "MIL BILLONES" or
                ' "MIL MILLONES" is written here.
                Select Case i
                    Case 0
                        If b(0) = 1 Then
                            t = t.Replace("UN ", ESTR)
                        End If
                        If b(1) = 0 Then
                            t += "MIL BILLONES "
                        Else
                            t += "MIL "
                        End If
                    Case 1
                        If b(1) = 1 Then
                            t += "BILLON "
                        Else
                            t += "BILLONES "
                        End If
                    Case 2
                        If b(2) = 1 Then
                            t = t.Replace("UN ", ESTR)
                        End If
                        If b(3) = 0 Then
                            t += "MIL MILLONES "
                        Else
                            t += "MIL "
                        End If
                    Case 3
                        If b(3) = 1 Then
                            t += "MILLON "
                        Else
                            t += "MILLONES "
                        End If
                    Case 4
                        If b(4) = 1 Then
                            ' For exactly one thousand the group text is just "UN ", which becomes
                            ' "MIL ". 101,000 keeps "CIENTO UN " and appends "MIL ".
                            t = t.Replace("UN ", "MIL ")
                        Else
                            If b(4) > 1 Then
                                t += "MIL "
                            End If
                        End If
                    Case 5
                End Select

                strTxt += t
            Next

            Dim strMoneda As String = ESTR
            Dim intValue As Double = CDbl2(intPart)

            Select Case sMoney.ToUpper
                Case "CAD"
                    If intValue = 1 Then
                        strMoneda += "DÓLAR CANADIENSE"
                    Else
                        strMoneda = "DÓLARES CANADIENSES"
                    End If

                Case "EUR"
                    If intValue = 1 Then
                        strMoneda = "EURO"
                    Else
                        strMoneda = "EUROS"
                    End If

                Case "JPY"
                    If intValue = 1 Then
                        strMoneda = "YEN JAPONÉS"
                    Else
                        strMoneda = "YENES JAPONESES"
                    End If

                Case "MXN"
                    If intValue = 1 Then
                        strMoneda = "PESO"
                    Else
                        strMoneda = "PESOS"
                    End If

                Case "USD"
                    If intValue = 1 Then
                        strMoneda = "DÓLAR AMERICANO"
                    Else
                        strMoneda = "DÓLARES AMERICANOS"
                    End If

                Case Else
                    strMoneda = strMoneda.ToUpper

            End Select

            decPart = strMoneda & ", " & Math.Truncate(100 * CDec2(decPart)).ToString("00") & "/100 " & sMoney

            If strTxt = ESTR Then
                Return "CERO " & decPart
            Else
                Return strTxt & decPart
            End If
        Catch ex As Exception
            ErrHandler(ex)
            Return ESTR
        End Try
    End Function

    ''' <summary>
    ''' Unlocks the Chilkat bundle through its Global object and reports whether that call
    ''' succeeded.
    ''' </summary>
    Public Shared Function UnlockChilkat() As Boolean
        Using glob As New Chilkat.Global
            glob.UnlockBundle(CHILKAT_BUNDLE_UNLOCK_CODE)
            Return glob.LastMethodSuccess
        End Using
    End Function

    ''' <summary>
    ''' Muestra un mensaje al usuario; desde un hilo de trabajo lo pasa al hilo de la interfaz.
    ''' </summary>
    Public Shared Sub MostrarMensaje(msg As String)
        ' Uses the first open form to decide whether the call must move to the UI thread. Invoke
        ' is synchronous, so a worker thread waits until the user closes the box. With no open
        ' forms the box is shown on the calling thread.
        Dim frm As Form = If(Application.OpenForms.Count > 0, Application.OpenForms(0), Nothing)
        If frm IsNot Nothing AndAlso frm.InvokeRequired Then
            frm.Invoke(New Action(Of String)(AddressOf MostrarMensaje), msg)
        Else
            MessageBox.Show(CStr2(msg), "¡Notificación!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Lee una entrada de ConfigFile; una clave o un archivo que no existen se leen como "".
    ''' </summary>
    Public Shared Function LeerEntradaConfig(key As String) As String
        If Not File.Exists(ConfigFile) Then Return ESTR
        ' The file is reloaded on every call. Only "add" children of the root element are
        ' searched, and the first entry with a matching key wins. Malformed XML throws from
        ' XDocument.Load. The value is trimmed through CStr2.
        Dim entrada = XDocument.Load(ConfigFile).Root.Elements("add").FirstOrDefault(Function(x) CStr(x.Attribute("key")) = key)
        Return If(entrada Is Nothing, ESTR, CStr2(CStr(entrada.Attribute("value"))))
    End Function

    ''' <summary>
    ''' Agrega o reemplaza una entrada de ConfigFile.
    ''' </summary>
    Public Shared Sub AgregarEntradaConfig(key As String, value As String)
        ' A missing file starts a new document whose root is "configuracion". LeerEntradaConfig
        ' reads whatever the root is named.
        Dim doc As XDocument = If(File.Exists(ConfigFile), XDocument.Load(ConfigFile), New XDocument(New XElement("configuracion")))
        Dim entrada = doc.Root.Elements("add").FirstOrDefault(Function(x) CStr(x.Attribute("key")) = key)
        If entrada Is Nothing Then
            entrada = New XElement("add", New XAttribute("key", key))
            doc.Root.Add(entrada)
        End If
        ' The value is trimmed, and Nothing is stored as "". The whole document is then rewritten
        ' to ConfigFile.
        entrada.SetAttributeValue("value", CStr2(value))
        doc.Save(ConfigFile)
    End Sub

    ''' <summary>
    ''' Nombre de archivo, sin extensión, para un CFDI 3.3 o 4.0: Serie y Folio del comprobante y el
    ''' UUID de su timbre ("A123_uuid"); sin Serie ni Folio, solo el UUID. Sin timbre usa el UUID dado.
    ''' </summary>
    Public Shared Function ObtenerNombreArchivo(doc As XmlDocument, uuid As String) As String
        Dim raiz As XmlElement = doc.DocumentElement
        ' Searches the entire document for the stamp by local name and namespace. Only the first
        ' match is used, and only when its UUID is not blank.
        Dim tfd As XmlNodeList = doc.GetElementsByTagName("TimbreFiscalDigital", "http://www.sat.gob.mx/TimbreFiscalDigital")
        If tfd.Count > 0 AndAlso CStr2(CType(tfd(0), XmlElement).GetAttribute("UUID")) <> ESTR Then
            uuid = CType(tfd(0), XmlElement).GetAttribute("UUID")
        End If
        Dim nombre As String = ESTR
        ' Serie and Folio are joined with no separator, and GetAttribute gives "" for a missing
        ' attribute.
        If raiz IsNot Nothing Then nombre = raiz.GetAttribute("Serie") & raiz.GetAttribute("Folio")
        If nombre <> ESTR Then nombre &= "_"
        nombre &= uuid
        ' Characters that are illegal in file names become "_", so a Serie of "F/1" turns into
        ' "F_1".
        For Each ch As Char In Path.GetInvalidFileNameChars()
            nombre = nombre.Replace(ch, "_"c)
        Next
        Return nombre
    End Function

    ''' <summary>
    ''' Convierte una fecha de los catálogos del SAT ("2017-01-01", "01/01/2017"); vacía es Date.MinValue.
    ''' </summary>
    Public Shared Function ParsearFechaCatalogo(text As String) As Date
        ' Nothing and all-space text also give Date.MinValue, because CStr2 turns them into "".
        If CStr2(text).Trim = ESTR Then Return Date.MinValue
        Dim formatos As String() = {"yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss", "dd/MM/yyyy", "d/M/yyyy", "dd/MM/yyyy HH:mm:ss", "d/M/yyyy H:mm:ss"}
        Dim fecha As Date
        ' The exact formats are read with the invariant culture and day-first, so "1/2/2017" is 1
        ' February 2017.
        If Date.TryParseExact(text.Trim, formatos, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, fecha) Then Return fecha
        ' Text matching none of the formats falls back to a general invariant-culture parse, which
        ' throws FormatException if it still can't read the text.
        Return Date.Parse(text, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Creates only the tmp, xmlCatalogs, xsd, xslt and update folders. Folders that already exist
    ''' are left alone. The first failure skips the remaining folders and is shown through
    ''' ErrHandler.
    ''' </summary>
    Public Shared Sub CreatePaths()
        Try
            Directory.CreateDirectory(TmpPath)
            Directory.CreateDirectory(XmlCatalogsPath)
            Directory.CreateDirectory(XsdPath)
            Directory.CreateDirectory(XsltPath)
            Directory.CreateDirectory(UpdatePath)
        Catch ex As Exception
            ErrHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' PDF de un CFDI 4.0 con el formato por omisión, la plantilla (fondo) y el logo de la sucursal.
    ''' </summary>
    Public Shared Function GenerarPDF40(c40 As CFDI4_0.Comprobante40, esCancelado As Boolean, plantilla As Byte(), logo As Byte()) As Byte()
        ' A new PDF40 renderer with a default InfoFormatoPDF is built on every call, so nothing is
        ' shared between calls.
        Return New PDF40(New PDF40.InfoFormatoPDF, plantilla, logo, esCancelado, False).GetPdfFromComprobante(c40)
    End Function

    ''' <summary>
    ''' PDF de un CFDI 3.3 con la plantilla (PDF de fondo) y el logo de la sucursal, el formato por
    ''' omisión y la marca CANCELADO cuando esCancelado.
    ''' </summary>
    Public Shared Function GenerarPDF(c As CFDI3_3.Comprobante33, esCancelado As Boolean, plantilla As Byte(), logo As Byte()) As Byte()
        ' Same construction as GenerarPDF40, but with PDF33 and a CFDI 3.3 Comprobante33.
        Return New PDF33(New PDF33.InfoFormatoPDF, plantilla, logo, esCancelado, False).GetPdfFromComprobante(c)
    End Function


End Class
