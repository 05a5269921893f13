Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects

Namespace DataLayer

    ''' <summary>The general configuration: the first active row of the gConfiguracionGeneral book.</summary>
    Public Class CLS_GeneralConfigDAL
        Inherits CLS_BaseDataObject

        Public Const BookName As String = "gConfiguracionGeneral"

        ''' <summary>The stored configuration, or Nothing when none was saved yet.</summary>
        Public Function GetGeneralConfig() As CLS_GeneralConfigInfo
            ' A missing header table and a table with no active row both return Nothing, so
            ' callers must handle the unconfigured case.
            Dim table As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
            If String.IsNullOrEmpty(table) Then Return Nothing
            ' Only the active row with the lowest number is read; later rows are ignored by reads,
            ' though Update can still target them by Id.
            Dim dt As DataTable = ExecuteDatatable(String.Format("SELECT TOP 1 * FROM {0} WHERE NUM_DOC > 0 ORDER BY NUM_DOC", table))
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return Nothing
            Return GetEntityObject(dt.Rows(0))
        End Function

        Public Function GetEntityObjects() As CLS_GeneralConfigInfo
            ' Same result as GetGeneralConfig.
            Return GetGeneralConfig()
        End Function

        ''' <summary>
        ''' Text columns use ToString, so NULL reads as empty; flags and numbers go through Flag and
        ''' Number, so NULL reads as False or 0.
        ''' </summary>
        Public Function GetEntityObject(ByVal Row As DataRow) As CLS_GeneralConfigInfo
            Dim info As New CLS_GeneralConfigInfo
            With info
                .Id = CInt(Row("NUM_DOC"))
                .ImportXmlPath = Row("ImportXmlPath").ToString
                .ImportErrorPath = Row("ImportErrorPath").ToString
                .ImportProcesedPath = Row("ImportProcesedPath").ToString
                .CtaIvaXCobrar = Row("CtaIvaXCobrar").ToString
                .CtaIvaXPagar = Row("CtaIvaXPagar").ToString
                .TipoFecha = Row("TipoFecha").ToString
                .MostrarImpuestos = Flag(Row("MostrarImpuestos"))
                .MostrarImpuestosDet = Flag(Row("MostrarImpuestosDet"))
                .MostrarImpuestosSum = Flag(Row("MostrarImpuestosSum"))
                .ImportSource = Number(Row("ImportSource"))
                .AutoImportClient = Flag(Row("AutoImportClient"))
                .AutoImportSupplier = Flag(Row("AutoImportSupplier"))
                .AutoImportTrabajador = Flag(Row("AutoImportTrabajador"))
                .AutoImportProducts = Flag(Row("AutoImportProducts"))
                .AutoImportSupplierProducts = Flag(Row("AutoImportSupplierProducts"))
                .AutoImportTrabajadorProducts = Flag(Row("AutoImportTrabajadorProducts"))
                .ImportarEspirit = Flag(Row("ImportarEspirit"))
                .IDProyEspirit = Row("IDProyEspirit").ToString
                .ExportNameFormat = Row("ExportNameFormat").ToString
                .ValidarEstatusSAT = Flag(Row("ValidarEstatusSAT"))
                .LayoutToUse = Number(Row("LayoutToUse"))
                .EstadoDeCuentaCombustible = Flag(Row("EstadoDeCuentaCombustible"))
                .TipoMigracion = Number(Row("TipoMigracion"))
            End With
            Return info
        End Function

        Private Shared Function Flag(ByVal Value As Object) As Boolean
            ' Any nonzero number is True: 1, -1 and 2 all give True, while 0 and NULL give False;
            ' a non-numeric value makes CDec throw.
            Return Not IsDBNull(Value) AndAlso CDec(Value) <> 0
        End Function

        Private Shared Function Number(ByVal Value As Object) As Integer
            ' NULL gives 0; CInt rounds a fraction to the nearest integer with ties to even, e.g.
            ' 2.5 gives 2 and 3.5 gives 4.
            Return If(IsDBNull(Value), 0, CInt(Value))
        End Function

        ''' <summary>
        ''' Writes the same field names GetEntityObject reads. Booleans go as Numeric fields, and
        ''' Flag treats any nonzero value as True, so they read back correctly whether stored as 1
        ''' or -1.
        ''' </summary>
        Private Function Values(ByVal Info As CLS_GeneralConfigInfo) As List(Of CLS_FieldValues)
            Dim v As New List(Of CLS_FieldValues)
            With Info
                v.Add(New CLS_FieldValues("ImportXmlPath", .ImportXmlPath, ModEnums.FieldType.String))
                v.Add(New CLS_FieldValues("ImportErrorPath", .ImportErrorPath, ModEnums.FieldType.String))
                v.Add(New CLS_FieldValues("ImportProcesedPath", .ImportProcesedPath, ModEnums.FieldType.String))
                v.Add(New CLS_FieldValues("CtaIvaXCobrar", .CtaIvaXCobrar, ModEnums.FieldType.String))
                v.Add(New CLS_FieldValues("CtaIvaXPagar", .CtaIvaXPagar, ModEnums.FieldType.String))
                v.Add(New CLS_FieldValues("TipoFecha", .TipoFecha, ModEnums.FieldType.String))
                v.Add(New CLS_FieldValues("MostrarImpuestos", .MostrarImpuestos, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("MostrarImpuestosDet", .MostrarImpuestosDet, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("MostrarImpuestosSum", .MostrarImpuestosSum, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("ImportSource", .ImportSource, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("AutoImportClient", .AutoImportClient, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("AutoImportSupplier", .AutoImportSupplier, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("AutoImportTrabajador", .AutoImportTrabajador, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("AutoImportProducts", .AutoImportProducts, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("AutoImportSupplierProducts", .AutoImportSupplierProducts, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("AutoImportTrabajadorProducts", .AutoImportTrabajadorProducts, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("ImportarEspirit", .ImportarEspirit, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("IDProyEspirit", .IDProyEspirit, ModEnums.FieldType.String))
                v.Add(New CLS_FieldValues("ExportNameFormat", .ExportNameFormat, ModEnums.FieldType.String))
                v.Add(New CLS_FieldValues("ValidarEstatusSAT", .ValidarEstatusSAT, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("LayoutToUse", .LayoutToUse, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("EstadoDeCuentaCombustible", .EstadoDeCuentaCombustible, ModEnums.FieldType.Numeric))
                v.Add(New CLS_FieldValues("TipoMigracion", .TipoMigracion, ModEnums.FieldType.Numeric))
            End With
            Return v
        End Function

        Public Function Insert(ByVal Info As CLS_GeneralConfigInfo) As Integer
            ' No detail rows; returns the new row's number.
            Return Functions.InsertinBook(BookName, Values(Info), Nothing, ConnectionString)
        End Function

        Public Function Update(ByVal Info As CLS_GeneralConfigInfo) As Integer
            ' Info.Id picks the row to overwrite, normally the one GetGeneralConfig returned.
            Return Functions.UpdateinBook(BookName, Values(Info), Nothing, Info.Id, ConnectionString)
        End Function

    End Class

End Namespace
