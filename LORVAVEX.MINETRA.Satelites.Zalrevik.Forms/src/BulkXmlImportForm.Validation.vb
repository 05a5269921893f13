' Reads XML document files into data rows and validates rows in bulk. Importing passes the file
' path, the configured date type and the grid's current table to CLS_IoXMLBAL, and bulk validation
' runs ValidarDocumento on every row of a table in order.
Imports System.Runtime.InteropServices
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.MINETRA.WinForms
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls

Partial Public Class BulkXmlImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Public Function ImportDocumentXML(ByVal GeneralConfigInfo As CLS_GeneralConfigInfo, ByVal FilePath As String, ByVal ErrorPath As String, ByRef BitacoraInfo As CLS_BitacoraInfo) As DataRow
        ' TryCast gives Nothing instead of throwing when the grid's DataSource is not a DataTable.
        Return New CLS_IoXMLBAL().GetXmlFileInfo(GeneralConfigInfo.TipoFecha, FilePath, ErrorPath, TryCast(ValidatedFilesGridControl.DataSource, DataTable), BitacoraInfo, False)
    End Function

    Public Sub ValidarDocumentosBULK(ByVal dt As DataTable)
        For Each files As DataRow In dt.Rows

            ValidarDocumento(files)

        Next

    End Sub

End Class
