Namespace EntityObjects

    ''' <summary>The general configuration of Zalrevik (option GAI), one row of the gConfiguracionGeneral book.</summary>
    Public Class CLS_GeneralConfigInfo

        ''' <summary>Where the vouchers come from; 0 is the XML files on disk.</summary>
        Public Enum OriginImportSource
            ArchivosXML = 0
            Facturak = 1
        End Enum

        Public Property Id As Integer
        ''' <summary>Folders of issued, received and payroll XML, separated by commas.</summary>
        Public Property ImportXmlPath As String = ""
        Public Property ImportErrorPath As String = ""
        Public Property ImportProcesedPath As String = ""
        Public Property CtaIvaXCobrar As String = ""
        Public Property CtaIvaXPagar As String = ""
        ''' <summary>"Fecha de Timbrado" or "Fecha de Facturación": the date that sets a voucher's year and month.</summary>
        Public Property TipoFecha As String = ""
        Public Property MostrarImpuestos As Boolean
        Public Property MostrarImpuestosDet As Boolean
        Public Property MostrarImpuestosSum As Boolean
        Public Property ImportSource As Integer
        Public Property AutoImportClient As Boolean
        Public Property AutoImportSupplier As Boolean
        Public Property AutoImportTrabajador As Boolean
        Public Property AutoImportProducts As Boolean
        Public Property AutoImportSupplierProducts As Boolean
        Public Property AutoImportTrabajadorProducts As Boolean
        Public Property ImportarEspirit As Boolean
        Public Property IDProyEspirit As String = ""
        Public Property ExportNameFormat As String = ""
        Public Property ValidarEstatusSAT As Boolean
        Public Property LayoutToUse As Integer
        Public Property EstadoDeCuentaCombustible As Boolean
        Public Property TipoMigracion As Integer

    End Class

End Namespace
