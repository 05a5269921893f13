Imports System.IO
Imports ImportCore.Loader

''' <summary>
''' The import as the screens start it (XmlImportForm, DatabaseMigrationForm): the files given, overwriting or not,
''' with the tables of the run (dtMaestra, dtBitacora, dtResumen) left for the screen to show.
''' </summary>
Partial Public Class CLS_ImportarCFDIv2

    ''' <summary>The branch (Sucursal) written on every imported voucher; 0 leaves it as the loader read it.</summary>
    Public Property IDSucursal As Integer

    ''' <summary>The summary of the last run (empty when the run kept none).</summary>
    Public ReadOnly Property dtResumen As DataTable
        Get
            Return If(dtResume, ImportCore.Import.TablesSchemas.ResumenImport)
        End Get
    End Property

    Public Function StartImport(Overwrite As Boolean, files As List(Of FileInfo)) As String
        Return StartImport(Overwrite, files.Select(Function(f) f.FullName).ToList())
    End Function

    ''' <summary>Imports the files in one batch; returns the error messages (empty when it went well).</summary>
    Public Function StartImport(Overwrite As Boolean, files As List(Of String)) As String
        ActiveResume = True
        Dim message As String = StartImport(New LoaderSettingsDto With {.Overwrite = Overwrite, .KeepFiles = True}, files)
        If dtMaestra Is Nothing Then dtMaestra = ImportCore.Import.TablesSchemas.gMaestra
        If dtBitacora Is Nothing Then dtBitacora = ImportCore.Import.TablesSchemas.gBitacora
        Return message
    End Function

End Class
