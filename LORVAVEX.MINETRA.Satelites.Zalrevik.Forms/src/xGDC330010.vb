Imports System.Data.SqlClient
Imports System.IO
Imports System.ServiceModel
Imports System.Text
Imports System.Xml
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.ServiceReference1_ALEN
Imports LORVAVEX.MINETRA.WinForms

''' <summary>
''' WinForms screen that edits the web service connection settings, stored through the configuration
''' business layer, and the monitor schedule, stored in a local XML file; it can also call the
''' service once per document type to test the connection.
''' </summary>
Public Class xGDC330010


#Region " Constantes "

    ''' <summary>
    ''' Relative path, so it resolves against the process's current working directory rather than a
    ''' fixed folder.
    ''' </summary>
    Private Const FileName As String = "MonitorWebServiceAlen.xml"

#End Region

#Region " Variables "

    ''' <summary>
    ''' Created in Load and reused by SaveEntityObject to persist the same entity it returned.
    ''' </summary>
    Private gConfiguracionWSBAL As CLS_gConfiguracionWS_BAL
    ''' <summary>
    ''' May be Nothing if the business layer returns no record; the connection tests read URL,
    ''' credentials and selection values from here, not from the text boxes.
    ''' </summary>
    Private gConfiguracionWSInfo As CLS_gConfiguracionWS_Info

#End Region


#Region "Form"
    ''' <summary>
    ''' Fills the credential fields first, then the schedule; if the XML file is absent, both dates
    ''' default to now and the remaining schedule controls keep their designer values.
    ''' </summary>
    Private Sub xGDC320010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        gConfiguracionWSBAL = New CLS_gConfiguracionWS_BAL
        gConfiguracionWSInfo = gConfiguracionWSBAL.GetEntityObject

        If (gConfiguracionWSInfo IsNot Nothing) Then
            With gConfiguracionWSInfo
                Me.URLTextEdit.Text = .URL
                Me.UserNameTextEdit.Text = .UserName
                Me.PasswordTextEdit.Text = .Password
                Me.SINGTextEdit.Text = .wsSing
                Me.OptionTextEdit.Text = .wsOption
            End With
        End If

        ' On first run there is no file yet, so only the date pickers get a starting value.
        If Not File.Exists(FileName) Then
            Me.StartDateDateEdit.EditValue = DateTime.Now
            Me.EndDateDateEdit.EditValue = DateTime.Now
            Exit Sub
        End If
        ' ReadXml infers the schema from the file; with the layout written on save, the single
        ' Configuracion element becomes Tables(0) with one row.
        Dim ds = New DataSet
        ds.ReadXml(FileName)
        If ds.Tables IsNot Nothing And ds.Tables(0).Rows.Count > 0 Then
            Me.DiasSpinEdit.EditValue = Integer.Parse(CStr(ds.Tables(0).Rows(0)("Dias")))
            Me.HoraTimeEdit.EditValue = DateTime.Parse(CStr(ds.Tables(0).Rows(0)("Hora")))
            ' Empty dates are written as empty strings when the date editor was blank, so they are
            ' skipped here instead of parsed; parsing uses the current culture, matching the short
            ' date format used when saving.
            If CStr(ds.Tables(0).Rows(0)("FechaInicio")) <> "" Then Me.StartDateDateEdit.EditValue = DateTime.Parse(CStr(ds.Tables(0).Rows(0)("FechaInicio")))
            If CStr(ds.Tables(0).Rows(0)("FechaFin")) <> "" Then Me.EndDateDateEdit.EditValue = DateTime.Parse(CStr(ds.Tables(0).Rows(0)("FechaFin")))
            Me.AutomaticoCheckEdit.EditValue = Boolean.Parse(CStr(ds.Tables(0).Rows(0)("Automatico")))
        End If
    End Sub

#End Region


#Region "Guardar Configuración"

    ''' <summary>
    ''' Validates, rewrites the XML schedule file from scratch, then saves the credentials; the form
    ''' closes after either the success or the failure message.
    ''' </summary>
    Private Sub GuardarBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles GuardarBarButtonItem.ItemClick
        Try

            ' Both schedule values are required before credential validation runs; CStr of an
            ' empty editor value gives an empty string and fails this check.
            If Not String.IsNullOrEmpty(CStr(Me.HoraTimeEdit.EditValue)) AndAlso Not String.IsNullOrEmpty(CStr(Me.DiasSpinEdit.EditValue)) Then
                If Not Me.FormValidate Then
                    Exit Sub
                End If

                Dim settings = New XmlWriterSettings() With {
                    .Indent = True
                }
                ' A failed delete is ignored; XmlWriter.Create then overwrites the file anyway.
                If File.Exists(FileName) Then
                    Try
                        File.Delete(FileName)
                    Catch ex As Exception

                    End Try
                End If
                ' The document is Monitor/Configuracion with five child elements, the shape Load
                ' expects when it reads the file back.
                Using writer = XmlWriter.Create(FileName, settings)
                    writer.WriteStartDocument()

                    writer.WriteStartElement("Monitor") 'Start Encabezado

                        writer.WriteStartElement("Configuracion") 'Start Configuracion
                        ' Math.Abs stores a magnitude, so a spin value of -3 is written as 3.
                        writer.WriteElementString("Dias", Math.Abs(Me.DiasSpinEdit.EditValue))
                        ' Saved as a long time string in the current culture, which Load parses
                        ' back with DateTime.Parse.
                        writer.WriteElementString("Hora", DateTime.Parse(CStr(Me.HoraTimeEdit.EditValue)).ToLongTimeString)
                        writer.WriteElementString("Automatico", CStr(Me.AutomaticoCheckEdit.EditValue))
                        ' An empty Text on the editor writes an empty element, which Load treats
                        ' as "no date".
                        writer.WriteElementString("FechaInicio", CStr(If(Not String.IsNullOrEmpty(Me.StartDateDateEdit.Text), DateTime.Parse(CStr(Me.StartDateDateEdit.EditValue)).ToShortDateString, String.Empty)))
                        writer.WriteElementString("FechaFin", CStr(If(Not String.IsNullOrEmpty(Me.EndDateDateEdit.Text), DateTime.Parse(CStr(Me.EndDateDateEdit.EditValue)).ToShortDateString, String.Empty)))
                        writer.WriteEndElement() 'End Configuracion

                    writer.WriteEndDocument()
                End Using

                ' AndAlso means the entity is saved only when the file was written;
                ' SaveEntityObject returns 0 when there is no loaded entity, or Nothing when it
                ' catches an error, and neither is greater than zero, so both show the failure
                ' message.
                If File.Exists(FileName) AndAlso SaveEntityObject() > 0 Then
                    MessageBox.Show("Se ha guardado la información correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("No se ha guardado la información correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If


                ' Reached after either message, so a failed save still closes the form.
                Me.Close()
            Else
                MessageBox.Show("Por favor, especifique la información solicitada", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show($"GuardarBarButtonItem_ItemClick: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Automatic mode and the date range are mutually exclusive: checked enables the day count and
    ''' disables both dates, unchecked does the reverse.
    ''' </summary>
    Private Sub AutomaticoCheckEdit_CheckedChanged(sender As Object, e As EventArgs) Handles AutomaticoCheckEdit.CheckedChanged
        Dim check = DirectCast(sender, CheckEdit)
        Me.StartDateDateEdit.Enabled = CBool(IIf(CBool(check.EditValue), False, True))
        Me.EndDateDateEdit.Enabled = CBool(IIf(CBool(check.EditValue), False, True))
        Me.DiasSpinEdit.Enabled = CBool(check.EditValue)
    End Sub

    ''' <summary>
    ''' Uses exceptions only to jump to one message box; on any failure it falls through and returns
    ''' the default False. The URL field is not checked.
    ''' </summary>
    Public Function FormValidate() As Boolean
        Try

            If String.IsNullOrEmpty(Me.UserNameTextEdit.Text) Then
                Throw New Exception("Debe ingresar el Usuario")
            End If

            If String.IsNullOrEmpty(Me.PasswordTextEdit.Text) Then
                Throw New Exception("Debe ingresar la Contraseña")
            End If

            If String.IsNullOrEmpty(Me.SINGTextEdit.Text) Then
                Throw New Exception("Debe ingresar el parámetro SING")
            End If

            If String.IsNullOrEmpty(Me.OptionTextEdit.Text) Then
                Throw New Exception("Debe ingresar el parámetro OPTION")
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Copies the text boxes into the entity loaded at startup and returns whatever the business
    ''' layer's Save returns; the caller treats any result not greater than zero as failure.
    ''' </summary>
    Public Function SaveEntityObject() As Object
        Try
            If gConfiguracionWSInfo IsNot Nothing Then
                With gConfiguracionWSInfo
                    .UserName = Me.UserNameTextEdit.Text
                    .URL = Me.URLTextEdit.Text
                    .Password = Me.PasswordTextEdit.Text
                    .wsSing = Me.SINGTextEdit.Text
                    .wsOption = Me.OptionTextEdit.Text
                End With
                Return gConfiguracionWSBAL.Save(gConfiguracionWSInfo)
            End If
            Return 0
        Catch ex As Exception
            MessageBox.Show($"SaveEntityObject: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Connection test through a raw ChannelFactory with fixed limits; it stops at the first
    ''' document type that returns XML.
    ''' </summary>
    Private Sub ConexionSimpleButton_Click(sender As Object, e As EventArgs) Handles ConexionSimpleButton.Click
        Dim factoryClient As ChannelFactory(Of SI_ListaXML_OBChannel) = Nothing
        Try

            Me.MessageSplashScreenManager.ShowWaitForm()
            Me.MessageSplashScreenManager.SetWaitFormCaption("Verificando conexión")
            Dim companiaBal = New CLS_CompaniaBAL
            Dim companiaInfo = New CLS_CompaniaInfo

            ' The company's Rfc is sent with every request below.
            companiaInfo = companiaBal.GetCompaniaInfo()

            Dim httpsBinding = New BasicHttpBinding
            ' Credentials travel as HTTP Basic authentication at the transport level, with no
            ' message security.
            httpsBinding.Security.Mode = BasicHttpSecurityMode.TransportCredentialOnly

            httpsBinding.Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName
            httpsBinding.Security.Transport.ClientCredentialType = HttpClientCredentialType.Basic

            ' Every size quota is raised to Integer.MaxValue and every timeout to 30 minutes, so
            ' large XML payloads are not rejected by default limits.
            Dim maxSize As Integer = Integer.MaxValue
            Dim timeOver = TimeSpan.FromMinutes(30)

            httpsBinding.CloseTimeout = timeOver
            httpsBinding.OpenTimeout = timeOver
            httpsBinding.ReceiveTimeout = timeOver
            httpsBinding.SendTimeout = timeOver
            httpsBinding.MaxBufferSize = maxSize
            httpsBinding.MaxReceivedMessageSize = maxSize
            httpsBinding.MaxBufferPoolSize = maxSize
            httpsBinding.ReaderQuotas.MaxDepth = maxSize
            httpsBinding.ReaderQuotas.MaxStringContentLength = maxSize
            httpsBinding.ReaderQuotas.MaxArrayLength = maxSize
            httpsBinding.ReaderQuotas.MaxBytesPerRead = maxSize
            httpsBinding.ReaderQuotas.MaxNameTableCharCount = maxSize
            ' Uses the stored URL, not the text box, so unsaved edits are not tested; a Nothing
            ' entity raises here and is reported by the outer Catch.
            Dim endPointAddress = New System.ServiceModel.EndpointAddress(Me.gConfiguracionWSInfo.URL)

            factoryClient = New System.ServiceModel.ChannelFactory(Of SI_ListaXML_OBChannel)(httpsBinding, endPointAddress)
            factoryClient.Credentials.UserName.UserName = Me.gConfiguracionWSInfo.UserName
            factoryClient.Credentials.UserName.Password = Me.gConfiguracionWSInfo.Password

            Dim wsClient = factoryClient.CreateChannel()
            wsClient.Open()

            Dim listRefDates = New List(Of RSDSSELOPT)
            ' LOW and HIGH are both today, so the range covers a single day; "yyy" prints at least
            ' three year digits, so a four-digit year still gives an eight-character value.
            listRefDates.Add(New RSDSSELOPT() With {.SIGN = Me.gConfiguracionWSInfo.wsSing, .OPTION = Me.gConfiguracionWSInfo.wsOption, .LOW = Date.Now.ToString("yyyMMdd"), .HIGH = Date.Now.ToString("yyyMMdd")})

            Dim bookSettings = New CLS_Book
            Dim bookTipoDoc As CLS_BookDataset = Nothing

            ' Without the document type book there is nothing to query; Exit Sub still runs the
            ' Finally block, closing the wait form and aborting the factory.
            If bookSettings.ChkifBookExists("gTipoDocumentos") Then
                bookTipoDoc = New CLS_BookDataset("gTipoDocumentos", "NUM_DOC > 0")
            Else
                Exit Sub
            End If
            ' Each row is tried separately, so an error on one document type is shown and the loop
            ' moves on to the next.
            For Each row As DataRow In bookTipoDoc.HeaderTable.Rows
                Try
                    ' The "ALL" row is a catch-all entry and is not sent as a type.
                    If Not row("TypeDocument").Equals("ALL") Then
                        Dim requestObject = New SI_ListaXML_OBRequest With {
                            .IM_BELNR = String.Empty,
                            .IM_REFDOCDT = listRefDates.ToArray,
                            .IM_RFC = companiaInfo.Rfc,
                            .IM_TYPE_DOC = CStr(row("TypeDocument"))
                        }
                        Me.MessageSplashScreenManager.SetWaitFormDescription($"{row("Description")}-[{row("TypeDocument")}]")

                        ' The request object wraps the four parameters; the list of XML items is
                        ' read from its response.
                        Dim result = wsClient.SI_ListaXML_OB(requestObject)

                        Dim resultListXML = result.EX_LIST_XML
                        ' Only the first returned item is decoded as UTF-8 and shown.
                        If resultListXML IsNot Nothing AndAlso resultListXML.Count() > 0 Then
                            Dim utf8 = New UTF8Encoding()
                            MessageBox.Show(utf8.GetString(resultListXML.First().XML))
                            ' One successful response ends the test; later document types are not
                            ' queried.
                            Exit For
                        Else
                            MessageBox.Show("No se encontro resultados")
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show($"ERROR: {ex.Message}")
                End Try
            Next
        Catch ex As Exception
            MessageBox.Show($"ConnectSimpleButton_Click: {ex.Message}")
        Finally
            Me.MessageSplashScreenManager.CloseWaitForm()
            ' Abort tears the factory down immediately instead of a graceful Close, even after
            ' success.
            If factoryClient IsNot Nothing Then factoryClient.Abort()
        End Try
    End Sub

    ''' <summary>
    ''' Same test as ConexionSimpleButton_Click but through the generated client, with limits from
    ''' appSettings, and without stopping at the first result.
    ''' </summary>
    Private Sub WindowConSimpleButton_Click(sender As Object, e As EventArgs) Handles WindowConSimpleButton.Click
        Dim wsClient As SI_ListaXML_OBClient = Nothing
        Try

            Me.MessageSplashScreenManager.ShowWaitForm()
            Me.MessageSplashScreenManager.SetWaitFormCaption("Verificando conexión")
            Dim companiaBal = New CLS_CompaniaBAL
            Dim companiaInfo = New CLS_CompaniaInfo

            companiaInfo = companiaBal.GetCompaniaInfo()

            Dim httpsBinding = New BasicHttpBinding
            httpsBinding.Security.Mode = BasicHttpSecurityMode.TransportCredentialOnly

            httpsBinding.Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName
            httpsBinding.Security.Transport.ClientCredentialType = HttpClientCredentialType.Basic

            ' A missing "maxSize" key makes ToString fail on Nothing, and a non-numeric value
            ' fails Integer.Parse; both are reported by the outer Catch.
            Dim maxSize As Integer = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("maxSize").ToString)
            ' The "timeOut" setting is in minutes: a value of "30" gives a 30-minute timeout on
            ' all four operations.
            Dim timeOver = TimeSpan.FromMinutes(Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("timeOut").ToString))

            httpsBinding.CloseTimeout = timeOver
            httpsBinding.OpenTimeout = timeOver
            httpsBinding.ReceiveTimeout = timeOver
            httpsBinding.SendTimeout = timeOver
            httpsBinding.MaxBufferSize = maxSize
            httpsBinding.MaxReceivedMessageSize = maxSize
            httpsBinding.MaxBufferPoolSize = maxSize
            httpsBinding.ReaderQuotas.MaxDepth = maxSize
            httpsBinding.ReaderQuotas.MaxStringContentLength = maxSize
            httpsBinding.ReaderQuotas.MaxArrayLength = maxSize
            httpsBinding.ReaderQuotas.MaxBytesPerRead = maxSize
            httpsBinding.ReaderQuotas.MaxNameTableCharCount = maxSize
            Dim endPointAddress = New System.ServiceModel.EndpointAddress(Me.gConfiguracionWSInfo.URL)

            wsClient = New SI_ListaXML_OBClient(httpsBinding, endPointAddress)
            wsClient.ClientCredentials.UserName.UserName = Me.gConfiguracionWSInfo.UserName
            wsClient.ClientCredentials.UserName.Password = Me.gConfiguracionWSInfo.Password
            wsClient.Open()

            Dim listRefDates = New List(Of RSDSSELOPT)
            listRefDates.Add(New RSDSSELOPT() With {.SIGN = Me.gConfiguracionWSInfo.wsSing, .OPTION = Me.gConfiguracionWSInfo.wsOption, .LOW = Date.Now.ToString("yyyMMdd"), .HIGH = Date.Now.ToString("yyyMMdd")})

            Dim bookSettings = New CLS_Book
            Dim bookTipoDoc As CLS_BookDataset = Nothing

            If bookSettings.ChkifBookExists("gTipoDocumentos") Then
                bookTipoDoc = New CLS_BookDataset("gTipoDocumentos", "NUM_DOC > 0")
            Else
                Exit Sub
            End If
            For Each row As DataRow In bookTipoDoc.HeaderTable.Rows
                Try
                    If Not row("TypeDocument").Equals("ALL") Then
                        Me.MessageSplashScreenManager.SetWaitFormDescription($"{row("Description")}-[{row("TypeDocument")}]")
                        ' The generated client takes the request fields as arguments and returns
                        ' the XML list directly.
                        Dim resultListXML = wsClient.SI_ListaXML_OB(String.Empty, listRefDates.ToArray, companiaInfo.Rfc, CStr(row("TypeDocument")))
                        ' Unlike the channel version there is no Exit For, so each document type
                        ' shows its own message.
                        If resultListXML IsNot Nothing AndAlso resultListXML.Count() > 0 Then
                            Dim utf8 = New UTF8Encoding()
                            MessageBox.Show(utf8.GetString(resultListXML.First().XML))
                        Else
                            MessageBox.Show("No se encontro resultados")
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show($"ERROR: {ex.Message}")
                End Try
            Next
        Catch ex As Exception
            MessageBox.Show($"ConnectSimpleButton_Click: {ex.Message}")
        Finally
            Me.MessageSplashScreenManager.CloseWaitForm()
            ' Abort is used in every case, closing the client without a graceful shutdown.
            If wsClient IsNot Nothing Then wsClient.Abort()
        End Try
    End Sub

#End Region

End Class
