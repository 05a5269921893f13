Imports LORVAVEX.MINETRA.WinForms
Imports DevExpress.XtraBars
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors
Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports System.Xml

''' <summary>
''' Form for editing database connection settings and the three import view names, saved to an XML
''' file. Save becomes enabled only when the settings file already exists at load, or after a
''' successful connection test.
''' </summary>
Public Class ImportConfigurationForm

    ''' <summary>
    ''' The path is relative, so it resolves against the process's current directory. Load and Save
    ''' both use this same location.
    ''' </summary>
    Private Const FileName As String = "THImportFromViewConfig.xml"

    ''' <summary>
    ''' Hides the import group and disables Save, then turns both on again only when the settings
    ''' file exists. If it does, the editors are filled from the first row of each section.
    ''' </summary>
    Private Sub xGDC320010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ImportLayoutControlGroup.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.GuardarBarButtonItem.Enabled = False
        If File.Exists(FileName) Then
            Me.GuardarBarButtonItem.Enabled = True
            Me.ImportLayoutControlGroup.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Dim oData As New Data.DataSet
            ' ReadXml infers one table per section element written by Save, so ConfigDataBase and
            ' ConfigImport each become a table whose columns are their child element names.
            oData.ReadXml(FileName)
            ' The editors are filled only when both sections hold at least one row. Otherwise they
            ' stay blank, while Save remains enabled because the file exists.
            If Not oData.Tables Is Nothing AndAlso oData.Tables("ConfigDataBase").Rows.Count > 0 AndAlso
             oData.Tables("ConfigImport").Rows.Count > 0 Then

                Me.txtservidor.EditValue = oData.Tables("ConfigDataBase").Rows(0)("Host")
                Me.cmbProtocolo.EditValue = oData.Tables("ConfigDataBase").Rows(0)("PROTOCOL")
                Me.txtPuerto.EditValue = oData.Tables("ConfigDataBase").Rows(0)("PORT")
                Me.txtNombreServicio.EditValue = oData.Tables("ConfigDataBase").Rows(0)("SERVICE_NAME")
                Me.txtDB.EditValue = oData.Tables("ConfigDataBase").Rows(0)("User_Id")
                Me.txtpassword.EditValue = oData.Tables("ConfigDataBase").Rows(0)("Password")

                Me.EmitidosTextEdit.EditValue = oData.Tables("ConfigImport").Rows(0)("Emitidos")
                Me.RecibidosTextEdit.EditValue = oData.Tables("ConfigImport").Rows(0)("Recibidos")
                Me.RecibosTextEdit.EditValue = oData.Tables("ConfigImport").Rows(0)("Recibos")

            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the connection fields, then the view names, rewrites the settings file, reports
    ''' the outcome and closes the form. Each validator shows its own message and returns False, so
    ''' on failure nothing is written.
    ''' </summary>
    Private Sub GuardarBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles GuardarBarButtonItem.ItemClick
        Try
            ' AndAlso short-circuits, so the view check runs only once the connection fields pass,
            ' and at most one validation message appears.
            If isParamConnectioValid() AndAlso isViewsValid() Then

                Dim writerSettings As New XmlWriterSettings()
                writerSettings.Indent = True

                ' Any error from deleting the old file is swallowed here; XmlWriter.Create then
                ' creates the file over whatever remains.
                If File.Exists(FileName) Then
                    Try
                        File.Delete(FileName)
                    Catch ex As Exception

                    End Try
                End If

                ' Using disposes the writer, flushing and closing the file before the existence
                ' check below.
                Using writer As XmlWriter = XmlWriter.Create(FileName, writerSettings)
                    'definimos los elementos raíz de nuestro documento
                    writer.WriteStartDocument()
                    ' The layout is an Importation root with two sections, each holding flat text
                    ' elements. This is the shape Load reads back as two one-row tables.
                    writer.WriteStartElement("Importation")

                    writer.WriteStartElement("ConfigDataBase")
                    'definimos los elementos hijos y sus valores
                    writer.WriteElementString("HOST", Me.txtservidor.EditValue)
                    writer.WriteElementString("PROTOCOL", Me.cmbProtocolo.EditValue)
                    writer.WriteElementString("PORT", Me.txtPuerto.EditValue)
                    writer.WriteElementString("SERVICE_NAME", Me.txtNombreServicio.EditValue)
                    writer.WriteElementString("User_Id", Me.txtDB.EditValue)
                    writer.WriteElementString("Password", Me.txtpassword.EditValue)
                    writer.WriteEndElement() 'ConfigDataBase'

                    writer.WriteStartElement("ConfigImport")
                    'definimos los elementos hijos y sus valores
                    writer.WriteElementString("Emitidos", Me.EmitidosTextEdit.EditValue)
                    writer.WriteElementString("Recibidos", Me.RecibidosTextEdit.EditValue)
                    writer.WriteElementString("Recibos", Me.RecibosTextEdit.EditValue)

                    writer.WriteEndElement() 'ConfigImport'
                    ' WriteEndDocument also closes the still-open Importation root element.
                    writer.WriteEndDocument()
                End Using

                If File.Exists(FileName) Then
                    MessageBox.Show("Se ha guardado la información correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("No se ha guardado la información correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' The form closes after either message, whether or not the file was found.
                Me.Close()
            End If
        Catch ex As Exception
            ' Errors from writing end up here with the method name prefixed to the message, and
            ' the form stays open.
            MessageBox.Show(String.Format("GuardarBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the protocol, server, port, service and user trimmed, but the password as typed. Only
    ''' a True result reveals the import group and enables Save; a False result shows nothing from
    ''' this method.
    ''' </summary>
    Private Sub TestConnectionSimpleButton_Click(sender As Object, e As EventArgs) Handles TestConnectionSimpleButton.Click

        Try
            Dim objBAL As New CLS_ImportTHFromView_BAL
            If isParamConnectioValid() AndAlso
                objBAL.TestConnection(cmbProtocolo.Text.Trim(), txtservidor.Text.Trim(), txtPuerto.Text.Trim(), txtNombreServicio.Text.Trim(), txtDB.Text.Trim(), txtpassword.Text) Then
                MessageBox.Show("La conexión se realizó correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ImportLayoutControlGroup.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                Me.GuardarBarButtonItem.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show("Error en la función TestConnection: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)


        End Try
    End Sub

    ''' <summary>
    ''' Requires at least one of the three view names. Because it tests Text with IsNullOrEmpty, a
    ''' value of only spaces counts as filled. When the exception is caught, the function ends
    ''' without a Return and VB yields the default False.
    ''' </summary>
    Public Function isViewsValid() As Boolean
        Try

            If String.IsNullOrEmpty(Me.EmitidosTextEdit.Text) AndAlso String.IsNullOrEmpty(Me.RecibidosTextEdit.Text) AndAlso String.IsNullOrEmpty(Me.RecibosTextEdit.Text) Then
                Throw New Exception("Debe ingresar al menos una vista como origen de datos")
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Checks the fields in on-screen order and throws at the first empty one, so only that field's
    ''' message is shown. The caught path then falls through to the default False.
    ''' </summary>
    Public Function isParamConnectioValid() As Boolean
        Try
            If String.IsNullOrEmpty(Me.txtservidor.Text) Then
                Throw New Exception("Debe ingresar el Servidor")
            End If

            If String.IsNullOrEmpty(Me.cmbProtocolo.Text) Then
                Throw New Exception("Debe seleccionar un Protocolo")
            End If

            If String.IsNullOrEmpty(Me.txtPuerto.Text) Then
                Throw New Exception("Debe ingresar el Puerto")
            End If
            If String.IsNullOrEmpty(Me.txtNombreServicio.Text) Then
                Throw New Exception("Debe ingresar el Nombre del servicio")
            End If
            If String.IsNullOrEmpty(Me.txtDB.Text) Then
                Throw New Exception("Debe ingresar el Usuario")
            End If
            If String.IsNullOrEmpty(Me.txtpassword.Text) Then
                Throw New Exception("Debe ingresar la Contaseña")
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
