Namespace EntityObjects

    ''' <summary>
    ''' A voucher of the gMaestra book: the header data of an imported CFDI (or payroll receipt) and its XML.
    ''' </summary>
    Public Class CLS_gMaestraInfo

        ''' <summary>Column names of the gMaestra book, one property a column.</summary>
        Public Class FieldNames
            ''' <summary>
            ''' These are instance read-only properties with initializers, so a FieldNames object
            ''' must be created to read them. The record number's column is NUM_DOC, not ID, so a
            ''' column name cannot be built from the property name.
            ''' </summary>
            Public ReadOnly Property ID As String = "NUM_DOC"
            Public ReadOnly Property uuid As String = "uuid"
            ''' <summary>
            ''' The Version column pairs with the Version property, which stores its value in
            ''' VersionCFDI.
            ''' </summary>
            Public ReadOnly Property Version As String = "Version"
            Public ReadOnly Property Serie As String = "Serie"
            Public ReadOnly Property Folio As String = "Folio"
            Public ReadOnly Property FechaFacturacion As String = "FechaFacturacion"
            Public ReadOnly Property FechaTimbrado As String = "FechaTimbrado"
            ''' <summary>
            ''' The Año property maps to the column spelled Anio, without the ñ.
            ''' </summary>
            Public ReadOnly Property Año As String = "Anio"
            Public ReadOnly Property Mes As String = "Mes"
            Public ReadOnly Property Origen As String = "Origen"
            Public ReadOnly Property TipoComprobante As String = "TipoComprobante"
            Public ReadOnly Property RFCEmisor As String = "RFCEmisor"
            Public ReadOnly Property RazonSocialEmisor As String = "RazonSocialEmisor"
            Public ReadOnly Property RFCReceptor As String = "RFCReceptor"
            Public ReadOnly Property RazonSocialReceptor As String = "RazonSocialReceptor"
            Public ReadOnly Property Subtotal As String = "Subtotal"
            Public ReadOnly Property Descuento As String = "Descuento"
            Public ReadOnly Property Iva As String = "Iva"
            Public ReadOnly Property Total As String = "Total"
            Public ReadOnly Property Moneda As String = "Moneda"
            Public ReadOnly Property TipoDeCambio As String = "TipoDeCambio"
            Public ReadOnly Property FormaDePago As String = "FormaDePago"
            Public ReadOnly Property MetodoDePago As String = "MetodoDePago"
            Public ReadOnly Property LugarExpedicion As String = "LugarExpedicion"
            Public ReadOnly Property XML As String = "XML"
            Public ReadOnly Property IsValid As String = "IsValid"
            Public ReadOnly Property Informacion As String = "Informacion"
            Public ReadOnly Property Cancelado As String = "Cancelado"
            Public ReadOnly Property FechaCancelacion As String = "FechaCancelacion"
            Public ReadOnly Property AcuseCancelado As String = "AcuseCancelado"
            Public ReadOnly Property CanceladoContabilizado As String = "CanceladoContabilizado"
            ''' <summary>
            ''' The names here are not in the same order as the entity's properties. For example,
            ''' the ISH columns come before EstatusSAT here but after SeConvirtioMXN below, so match
            ''' names to properties by name, not by position.
            ''' </summary>
            Public ReadOnly Property AgrupacionId As String = "AgrupacionId"
            Public ReadOnly Property IdPDF As String = "IdPDF"
            Public ReadOnly Property PolizaGenerada As String = "PolizaGenerada"
            Public ReadOnly Property FechaGeneracionPoliza As String = "FechaGeneracionPoliza"
            Public ReadOnly Property ClaveNomina As String = "ClaveNomina"
            Public ReadOnly Property TipoNomina As String = "TipoNomina"
            Public ReadOnly Property PeriodicidadPago As String = "PeriodicidadPago"
            Public ReadOnly Property FechaPago As String = "FechaPago"
            Public ReadOnly Property MontoPago As String = "MontoPago"
            Public ReadOnly Property Sucursal As String = "Sucursal"
            Public ReadOnly Property ISHImporte As String = "ISHImporte"
            Public ReadOnly Property ISHPorcentaje As String = "ISHPorcentaje"
            ''' <summary>
            ''' EstatusSAT, FechaIniSAT and FechaUltSAT have column names here but no matching
            ''' property in CLS_gMaestraInfo.
            ''' </summary>
            Public ReadOnly Property EstatusSAT As String = "EstatusSAT"
            Public ReadOnly Property FechaIniSAT As String = "FechaIniSAT"
            Public ReadOnly Property FechaUltSAT As String = "FechaUltSAT"
            Public ReadOnly Property FechaCambioEstatus As String = "FechaCambioEstatus"
            Public ReadOnly Property SeConvirtioMXN As String = "SeConvirtioMXN"
        End Class

        ''' <summary>
        ''' ID holds the NUM_DOC value and defaults to 0.
        ''' </summary>
        Public Property ID As Integer
        Public Property uuid As String = ""
        ''' <summary>
        ''' VersionCFDI is the only storage behind Version, so both names read and write one value.
        ''' </summary>
        Public Property VersionCFDI As String = ""
        Public Property Serie As String = ""
        Public Property Folio As String = ""
        Public Property FechaFacturacion As Date
        Public Property FechaTimbrado As Date
        ''' <summary>
        ''' Año is an Integer while Mes is a String, so the two are filled and compared differently.
        ''' </summary>
        Public Property Año As Integer
        Public Property Mes As String = ""
        Public Property Origen As String = ""
        ''' <summary>
        ''' TipoComprobante is kept as plain text rather than as the TypeCFD enum.
        ''' </summary>
        Public Property TipoComprobante As String = ""
        Public Property RFCEmisor As String = ""
        Public Property RazonSocialEmisor As String = ""
        Public Property RFCReceptor As String = ""
        Public Property RazonSocialReceptor As String = ""
        Public Property Subtotal As Double
        Public Property Descuento As Double
        Public Property Iva As Double
        Public Property Total As Double
        ''' <summary>
        ''' Moneda, TipoDeCambio and SeConvirtioMXN together describe the currency of the amounts
        ''' above.
        ''' </summary>
        Public Property Moneda As String = ""
        ''' <summary>
        ''' TipoDeCambio starts at 0, not 1. An amount multiplied by an unset rate becomes 0 (1000 ×
        ''' 0 = 0).
        ''' </summary>
        Public Property TipoDeCambio As Double
        Public Property FormaDePago As String = ""
        Public Property MetodoDePago As String = ""
        Public Property LugarExpedicion As String = ""
        Public Property XML As String = ""
        Public Property IsValid As Boolean
        Public Property Informacion As String = ""
        Public Property Cancelado As Boolean
        ''' <summary>
        ''' FechaCancelacion keeps the default Date value when Cancelado was never set.
        ''' </summary>
        Public Property FechaCancelacion As Date
        Public Property AcuseCancelado As String = ""
        Public Property CanceladoContabilizado As Boolean
        ''' <summary>
        ''' AgrupacionId and IdPDF default to 0 when no grouping or PDF record is set.
        ''' </summary>
        Public Property AgrupacionId As Integer
        Public Property IdPDF As Integer
        Public Property PolizaGenerada As Boolean
        ''' <summary>
        ''' The payroll fields ClaveNomina through MontoPago stay empty or 0 on a voucher that does
        ''' not set them.
        ''' </summary>
        Public Property ClaveNomina As String = ""
        Public Property TipoNomina As String = ""
        Public Property PeriodicidadPago As String = ""
        Public Property FechaPago As Date
        Public Property MontoPago As Double
        Public Property Sucursal As String = ""
        ''' <summary>
        ''' SelloCFD has no column name in FieldNames.
        ''' </summary>
        Public Property SelloCFD As String = ""
        Public Property FechaGeneracionPoliza As Date
        ''' <summary>
        ''' FechaCambioEstatus has a column name, but the other SAT status columns have no property
        ''' here.
        ''' </summary>
        Public Property FechaCambioEstatus As Date
        ''' <summary>True once the amounts of a voucher in another currency were converted to MXN.</summary>
        Public Property SeConvirtioMXN As Boolean
        ''' <summary>
        ''' ISHImporte and ISHPorcentaje are plain Doubles, and neither is derived from the other.
        ''' </summary>
        Public Property ISHImporte As Double
        Public Property ISHPorcentaje As Double
        ''' <summary>The CFDI version (the same value as VersionCFDI, the Version column).</summary>
        Public Property Version As String
            Get
                ' Version has no storage of its own. Any code that copies both Version and
                ' VersionCFDI handles the same value twice.
                Return VersionCFDI
            End Get
            Set(value As String)
                ' Writing Version overwrites VersionCFDI, and the reverse holds too.
                VersionCFDI = value
            End Set
        End Property
        ''' <summary>
        ''' Observaciones1 to Observaciones10 have no entry in FieldNames and start as empty
        ''' strings.
        ''' </summary>
        Public Property Observaciones1 As String = ""
        Public Property Observaciones2 As String = ""
        Public Property Observaciones3 As String = ""
        Public Property Observaciones4 As String = ""
        Public Property Observaciones5 As String = ""
        Public Property Observaciones6 As String = ""
        Public Property Observaciones7 As String = ""
        Public Property Observaciones8 As String = ""
        Public Property Observaciones9 As String = ""
        Public Property Observaciones10 As String = ""
        ''' <summary>
        ''' ExtraNumerico1 to ExtraNumerico10 have no entry in FieldNames and start at 0.
        ''' </summary>
        Public Property ExtraNumerico1 As Double
        Public Property ExtraNumerico2 As Double
        Public Property ExtraNumerico3 As Double
        Public Property ExtraNumerico4 As Double
        Public Property ExtraNumerico5 As Double
        Public Property ExtraNumerico6 As Double
        Public Property ExtraNumerico7 As Double
        Public Property ExtraNumerico8 As Double
        Public Property ExtraNumerico9 As Double
        Public Property ExtraNumerico10 As Double

    End Class

End Namespace
