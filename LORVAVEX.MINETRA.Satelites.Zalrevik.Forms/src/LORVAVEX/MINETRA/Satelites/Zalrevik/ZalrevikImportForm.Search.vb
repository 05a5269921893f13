' Partial form code that sets up the satellite's ribbon and settings, turns user permissions into
' a list of data origins, and runs the month and year searches whose results come back through
' background-task callbacks. The origin list is a comma-separated string of quoted names, such as
' 'Clientes','Proveedores'. LoadUserPermissions builds it and RemoveOrigen edits it. SearchData
' narrows that string to the origins of the selected groupings and queries each origin not yet
' marked in OrigenesConsultados. It splits current from cancelled vouchers, optionally gathers tax
' tables, and reports MESSAGE, FINISHED or ERROR on callback2. SearchMonthlySummary reports on
' callback, and Callback_GralCallBack handles those responses, resetting the accumulated search
' state before it loads the pivot grid.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataAccessLayer.DAOFactory
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.CLS_gMaestraInfo
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer


Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik
Partial Public Class ZalrevikImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Properties"
#End Region

#Region "Controls"
#End Region

#Region "Satellite Settings"
    ''' <summary>
    ''' Dependiendo del ID del proyecto seleccionado, activo o desactivo
    ''' las funcionalidades del satellite.
    ''' </summary>
    Private Sub LoadSettingsSatellite()
        'Menu Inicio
        CancelBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        ' Only visibility is set here. Whether the cancel and validate buttons can be clicked is
        ' set separately by LoadUserPermissions from permission(0) and permission(1).
        ValidateVersusSATBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        UnmarkPolicyBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        'Validaciones
        ValidationsRibbonPageGroup.Visible = True
        'Menu Archivos
        ViewAcknowledgmentXMLBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        ' Acknowledgment viewing and download stay hidden for this satellite, while the PDF view
        ' is always offered.
        DownloadAcknowledgmentBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        ViewPDFBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

        ' The configuration is read once, and its values are copied into the settings object. When
        ' the project id is null or empty, IdEspirit falls back to the text "0" rather than
        ' staying empty.
        Dim generalConfigBAL As CLS_GeneralConfigBAL = New CLS_GeneralConfigBAL()
        Dim generalConfig As CLS_GeneralConfigInfo = generalConfigBAL.GetGeneralConfig()
        Dim CurrentSettings As GeneralSettings = New GeneralSettings With
                {
                    .SatelliteName = "ZALREVIK",
                    .IdEspirit = If(String.IsNullOrEmpty(generalConfig.IDProyEspirit), "0", generalConfig.IDProyEspirit),
                    .OutputNameFormat = generalConfig.ExportNameFormat,
                    .ImportEspirit = generalConfig.ImportarEspirit,
                    .ReportNamegComprobante = "GetComprobantes",
                    .ReportNamegRecibos = "GetRecibos",
                    .ShowTaxes = generalConfig.MostrarImpuestos,
                    .ShowTaxesDetail = generalConfig.MostrarImpuestosDet,
                    .ShowTaxesSum = generalConfig.MostrarImpuestosSum,
                    .FieldsMaestra = New CLS_gMaestraInfo.FieldNames(),
                    .GruposBAL = New CLS_GruposComprobantesBAL(),
                    .GruposNombresBAL = New CLS_GruposNombresBAL(),
                    .m_gMaestraBAL = New CLS_gMaestraBAL(),
                    .AgrupacionesBAL = New CLS_AgrupacionesBAL(),
                    .ComprobanteBAL = New CLS_gComprobanteBAL(),
                    .ReciboBAL = New CLS_ReciboBAL(),
                    .TipoMigracion = generalConfig.TipoMigracion
                }

        ' The local variable has the same name as the form member, so Me. is needed to store the
        ' settings on the form instead of reassigning the local.
        Me.CurrentSettings = CurrentSettings

        ' A Nothing result is replaced by an empty list, so code that calls Exists or Find on
        ' AgrupacionesList gets no matches instead of a null reference.
        AgrupacionesList = CurrentSettings.AgrupacionesBAL.GetEntityObjects()
        If AgrupacionesList Is Nothing Then
            AgrupacionesList = New List(Of CLS_AgrupacionesInfo)
        End If
    End Sub
#End Region

#Region "General Methods"
    Private Sub LoadActualDate()
        AnioSpinEdit.EditValue = DateTime.Now.Year
        ' SelectedIndex is zero-based, so the calendar month is reduced by one: March (3) selects
        ' index 2. This assumes the combo lists the months in calendar order starting with
        ' January.
        MonthComboBoxEdit.SelectedIndex = DateTime.Now.Month - 1
    End Sub
    ''' <summary>
    ''' The selected month and year are captured before the form's load handler runs again. They are
    ''' then restored and the search button is clicked, so the refresh repeats the same period.
    ''' bEnableEvents is true only for the duration of this sequence.
    ''' </summary>
    Private Sub ReloadData()
        Me.bEnableEvents = True
        Dim currentMonth As String = MonthComboBoxEdit.SelectedItem.ToString()
        Dim currentYear As Integer = Convert.ToInt32(AnioSpinEdit.EditValue)
        xGDC490010_Load(Me, New EventArgs())
        AnioSpinEdit.EditValue = currentYear
        MonthComboBoxEdit.SelectedItem = currentMonth
        SearchSimpleButton.PerformClick()
        Me.bEnableEvents = False
    End Sub

    ''' <summary>
    ''' Restores the saved grid layout for the given origin and records it in OrigenSeleccionado.
    ''' The comparison is exact and case-sensitive, and calling Trim on the literals changes
    ''' nothing. Clientes shows the receptor columns and hides the emisor ones, and Proveedores does
    ''' the reverse. Recibos de Nómina keeps whatever the restored layout sets. An unrecognised
    ''' origin restores nothing and only best-fits the columns. Any exception is swallowed, so a
    ''' failed restore leaves the grid as it was.
    ''' </summary>
    Private Sub VerifyGridLayout(ByVal origen As String)
        Try
            Dim GridLayout As New LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_xtraGridControl()

            If String.Equals(origen, "Recibos de Nómina".Trim()) Then
                OrigenSeleccionado = "Recibos de Nómina".Trim
                GridLayout.RestoreDevexpressLayout(GetNameLayout("Recibos de Nómina"), ImportGrid1View)

            ElseIf String.Equals(origen, "Clientes".Trim()) Then
                OrigenSeleccionado = "Clientes".Trim

                GridLayout.RestoreDevexpressLayout(GetNameLayout("Clientes"), ImportGrid1View)

                RFCEmisorGridColumn.Visible = False : RazonSocialEmisorGridColumn.Visible = False
                RFCReceptorGridColumn.Visible = True : RazonSocialReceptorGridColumn.Visible = True
            ElseIf String.Equals(origen, "Proveedores".Trim()) Then
                OrigenSeleccionado = "Proveedores".Trim

                GridLayout.RestoreDevexpressLayout(GetNameLayout("Proveedores"), ImportGrid1View)

                RFCEmisorGridColumn.Visible = True : RazonSocialEmisorGridColumn.Visible = True
                RFCReceptorGridColumn.Visible = False : RazonSocialReceptorGridColumn.Visible = False
            End If

            '' Se ajustan las columnas al ancho del GridControl
            ImportGrid1View.BestFitColumns()
        Catch

        End Try
    End Sub
    Private Sub LoadUserPermissions()
        Try
            ' The permission object is read by index: 0 enables cancel, 1 enables validation, and
            ' 2 to 4 add Clientes, Proveedores and Recibos de Nómina to the label in that order.
            Dim permission As LORVAVEX.PROCNASA.Classes.CLS_Permisos = New CLS_PermissionBAL().GetUserPermissionsOverZalrevik()
            If (permission IsNot Nothing) Then
                CancelBarButtonItem.Enabled = permission(0)
                ValidateVersusSATBarButtonItem.Enabled = permission(1)

                ' A comma is added only when the label already has text. With all three
                ' permissions set, the label becomes 'Clientes','Proveedores','Recibos de Nómina',
                ' which is the format RemoveOrigen expects.
                If (permission(2)) Then OrigenLabelControl.Text += If((OrigenLabelControl.Text <> String.Empty), ",'Clientes'", "'Clientes'")
                If (permission(3)) Then OrigenLabelControl.Text += If((OrigenLabelControl.Text <> String.Empty), ",'Proveedores'", "'Proveedores'")
                If (permission(4)) Then OrigenLabelControl.Text += If((OrigenLabelControl.Text <> String.Empty), ",'Recibos de Nómina'", "'Recibos de Nómina'")
            End If
        Catch ex As Exception
            ' A failure is only shown to the user, so the buttons and label keep whatever state
            ' they had reached.
            MessageBox.Show(String.Format("LoadUserPermissions: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Tries three patterns in order and applies only the first that matches: the name followed by
    ''' a comma, the name preceded by a comma, then the name alone. For example, removing Clientes
    ''' from 'Clientes','Proveedores' gives 'Proveedores'. Removing Proveedores from the same text
    ''' misses the first pattern, matches ,'Proveedores' and gives 'Clientes'. If the name is
    ''' absent, the string comes back unchanged.
    ''' </summary>
    Private Function RemoveOrigen(ByVal origenes As String, ByVal origen As String) As String
        If (origenes.Contains(String.Format("'{0}',", origen))) Then
            Return origenes.Replace(String.Format("'{0}',", origen), String.Empty)
        ElseIf origenes.Contains(String.Format(",'{0}'", origen)) Then
            Return origenes.Replace(String.Format(",'{0}'", origen), String.Empty)
        ElseIf origenes.Contains(String.Format("'{0}'", origen)) Then
            Return origenes.Replace(String.Format("'{0}'", origen), String.Empty)
        End If

        Return origenes
    End Function
    Private Sub AddOrigen(ByVal origen As String)
        ' A name is registered only once, as not yet consulted. An existing entry keeps its
        ' Consultado flag, so calling this again never re-enables a query for that origin.
        If Not OrigenesConsultados.Exists(Function(x) x.Nombre = origen) Then
            OrigenesConsultados.Add(New OrigenStruct With {.Nombre = origen, .Consultado = False})
        End If
    End Sub
    Private Sub UpdateOrigen(ByVal origen As String)
        ' The found entry is changed, every entry with that name is removed, and the changed one
        ' is appended. This leaves one entry per name, marked as consulted. SearchData calls this
        ' only after Exists has confirmed that the name is present.
        Dim origenStruct As OrigenStruct = OrigenesConsultados.Find(Function(x) x.Nombre = origen)

        origenStruct.Nombre = origen
        origenStruct.Consultado = True

        OrigenesConsultados.RemoveAll(Function(x) x.Nombre = origen)
        OrigenesConsultados.Add(origenStruct)
    End Sub
    Private Function GetNameLayout(ByVal Origen As String) As String
        Dim NombreLayout As String = String.Empty

        ' The layout name is derived from the form name and "0_" plus the origin, for example
        ' 0_Clientes for the Clientes origin.
        Return LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_xtraGridControl.GetLayoutName(Me.Name, String.Format("{0}_{1}", 0, Origen))
    End Function

    Private Function GetPathFileLayout(ByVal Origen As String) As String
        Dim NombreLayout As String = String.Empty
        NombreLayout = String.Format("v{0}.xml", GetNameLayout(Origen))

        ' The file name is "v" plus the layout name plus ".xml", placed in a Temp folder under the
        ' process's current directory. The path therefore changes if the current directory changes
        ' at run time.
        Return System.IO.Path.Combine(Environment.CurrentDirectory, "Temp", NombreLayout)
    End Function
    ''' <summary>
    ''' Aqui se realiza la conversion de monedas!!
    ''' </summary>
    Private Function ToCurrency(ByVal _value As Double, ByVal _gInfo As CLS_gMaestraInfo) As Double
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '// SE AGREGA ESTA VALIDACION PARA OPTIMIZAR LA CONVERSION//
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''  
        _gInfo.TipoDeCambio = If(_gInfo.TipoDeCambio = 0 OrElse _gInfo.TipoDeCambio = 1 OrElse _gInfo.TipoDeCambio = 10 OrElse _gInfo.TipoDeCambio = 100 OrElse _gInfo.TipoDeCambio = 1000 OrElse (_gInfo.Moneda IsNot Nothing AndAlso MonedasList.Contains(_gInfo.Moneda.Trim.ToUpper)), 1, _gInfo.TipoDeCambio) ''AQUI SE COMPRUEBAN LAS MONEDAS QUE NO REQUIEREN NINGUNA CONVERSION//

        ' The exchange rate has just been written back into _gInfo. A rate of 0, 1, 10, 100 or
        ' 1000, or a currency listed in MonedasList, becomes 1, and the caller's object keeps that
        ' change. The sign then depends on the origin and voucher type. With a rate of 20, a value
        ' of 100 becomes 2000 for Clientes ingreso or Proveedores egreso. It becomes -2000 for a
        ' Recibos de Nómina egreso. It also becomes -2000 for any other case, such as Proveedores
        ' ingreso. The first test is case-sensitive and does not trim TipoComprobante, but the
        ' Recibos test ignores case.
        If (String.Equals(_gInfo.Origen.Trim, "Clientes".Trim) AndAlso String.Equals(_gInfo.TipoComprobante, "ingreso")) OrElse (String.Equals(_gInfo.Origen.Trim, "Proveedores".Trim) AndAlso String.Equals(_gInfo.TipoComprobante, "egreso")) Then

            _value = _value * _gInfo.TipoDeCambio

        ElseIf String.Compare(_gInfo.Origen.Trim(), "Recibos de Nómina".Trim(), True) = 0 AndAlso String.Compare(_gInfo.TipoComprobante, "egreso", True) = 0 Then
            _value = ((_value * _gInfo.TipoDeCambio) * -1)
        Else

            ' In the fallback case the result is never positive for a positive rate. Negative
            ' values keep their sign, so -100 at rate 20 becomes -2000, and positive values are
            ' flipped.
            If (_value < 0) Then
                _value = _value * _gInfo.TipoDeCambio
            Else
                _value = _value * (_gInfo.TipoDeCambio * -1)
            End If

        End If

        Return _value
    End Function
    ''' <summary>
    ''' Consulta de informacion a la capa de datos
    ''' </summary>
    Private Sub SearchData(ByVal origenes As String, ByVal AgrupacionIdList As List(Of Integer), ByVal AgrupacionesList As List(Of CLS_AgrupacionesInfo), ByVal OrigenesConsultados As List(Of OrigenStruct), ByVal CurrentSettings As GeneralSettings, ByVal Anio As Integer, ByVal Mes As String)
        Try


            ''---------------------------------------------
            Dim contieneClientes As Boolean = False
            Dim contieneProveedores As Boolean = False
            Dim contieneRecibos As Boolean = False
            ' Maps each selected grouping to its origin through IDOrigen: 1 is Clientes, 2 is
            ' Proveedores and 3 is Recibos de Nómina. For example, if only grouping 5 is selected
            ' and it has IDOrigen 2, only contieneProveedores becomes true.
            For Each AgrupacionId As Integer In AgrupacionIdList
                If AgrupacionesList.Exists(Function(X) X.IDOrigen = 1 AndAlso X.IDAgrupacion = AgrupacionId) Then
                    contieneClientes = True
                End If

                If AgrupacionesList.Exists(Function(X) X.IDOrigen = 2 AndAlso X.IDAgrupacion = AgrupacionId) Then
                    contieneProveedores = True
                End If

                If AgrupacionesList.Exists(Function(X) X.IDOrigen = 3 AndAlso X.IDAgrupacion = AgrupacionId) Then
                    contieneRecibos = True
                End If
            Next
            ' Origins with no selected grouping are cut from the origin string. Origins that have
            ' one are registered in OrigenesConsultados if they are not already there. origenes is
            ' a ByVal string, so the caller's text is not changed.
            If contieneClientes = False Then
                origenes = RemoveOrigen(origenes, "Clientes")
            Else
                AddOrigen("Clientes")
            End If
            If contieneProveedores = False Then
                origenes = RemoveOrigen(origenes, "Proveedores")
            Else
                AddOrigen("Proveedores")
            End If
            If contieneRecibos = False Then
                origenes = RemoveOrigen(origenes, "Recibos de Nómina")
            Else
                AddOrigen("Recibos de Nómina")
            End If
            ''---------------------------------------------------------------------
            Dim m_listaMaestraVigente As New List(Of CLS_gMaestraInfo)
            Dim m_listaMaestraCancelado As New List(Of CLS_gMaestraInfo)
            Dim dtNombresImpuestos As DataTable = New DataTable()
            Dim dtFacturasImpuestos As DataTable = New DataTable()

            ' When every origin has been removed, no query runs, but FINISHED is still sent with
            ' empty lists and tables.
            If Not String.IsNullOrEmpty(origenes) Then

                callback2.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "MESSAGE", .StrValue = "Obtener información del mes y año seleccionados..."}) ''LLENADO DE INFORMACION DE MAESTRA

                ''Se comparan los origenes de maestra buscada
                Dim list_Origenes As String() = origenes.Split(","c)
                ' Each element keeps its quotes, for example 'Clientes', and is passed to the BAL
                ' queries in that form.
                For Each pOrigen In list_Origenes


                    ' Only origins registered in OrigenesConsultados and not consulted yet are queried,
                    ' so the accumulated lists hold each voucher once. The name is compared without
                    ' the quotes the list carries.
                    If (OrigenesConsultados.Exists(Function(x) x.Nombre = pOrigen.Replace("'", String.Empty) AndAlso Not x.Consultado)) Then

                        ' The origin is marked as consulted before it is queried. If the query
                        ' throws, the entry stays marked and the whole search ends in the ERROR
                        ' event.
                        UpdateOrigen(pOrigen.Replace("'", String.Empty))

                        ' The configuration is re-read for every origin through form-level
                        ' members. EstadoDeCuentaCombustible then chooses between the two
                        ' master-data queries.
                        generalConfig = generalConfigBAL.GetGeneralConfig()

                        Dim m_tmpList As List(Of CLS_gMaestraInfo)

                        If generalConfig.EstadoDeCuentaCombustible = True Then
                            m_tmpList = CurrentSettings.m_gMaestraBAL.GetEntityObjectsbyMesAño2(Mes, Anio, False,
                            CurrentSettings.FieldsMaestra, pOrigen) ''Buscamos en base de datos la informacion del mes y año seleccionada de acuerdo a las agrupaciones)
                        Else
                            m_tmpList = CurrentSettings.m_gMaestraBAL.GetEntityObjectsbyMesAño(Mes, Anio, False,
                           CurrentSettings.FieldsMaestra, pOrigen) ''Buscamos en base de datos la informacion del mes y año seleccionada de acuerdo a las agrupaciones)

                        End If


                        ' Each voucher goes to exactly one of the two lists according to its
                        ' Cancelado flag. A Nothing result would throw here and be reported as
                        ' ERROR.
                        m_listaMaestraVigente.AddRange(m_tmpList.FindAll(Function(x) x.Cancelado = False))
                        m_listaMaestraCancelado.AddRange(m_tmpList.FindAll(Function(x) x.Cancelado))

                        If CurrentSettings.ShowTaxes Then

                            callback2.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {
                                 .StepCustom = "MESSAGE", .StrValue = "Cargando Impuestos..."
                             })

                            Dim dtFacturas As New DataTable
                            ' The summed tax query takes precedence over the detailed one. If
                            ' neither option is set, dtFacturas stays an empty table and nothing
                            ' is merged.
                            If CurrentSettings.ShowTaxesSum Then
                                dtFacturas = CurrentSettings.m_gMaestraBAL.GetFacturasAndImpuestosbyMesAñoSum3_3(Mes,
                                                                                Anio, pOrigen)
                            Else
                                If CurrentSettings.ShowTaxesDetail Then
                                    dtFacturas = CurrentSettings.m_gMaestraBAL.GetFacturasAndImpuestosbyMesAño3_3(Mes,
                                                                                    Anio, pOrigen)
                                End If
                            End If


                            If Not (dtFacturas Is Nothing) AndAlso dtFacturas.Rows.Count > 0 Then

                                ' The distinct values of the IMP column give the tax names. These
                                ' and the invoice rows are merged into accumulators that grow
                                ' across all queried origins.
                                Dim dtnombresimp As DataTable = dtFacturas.DefaultView.ToTable(True, "IMP")

                                If Not dtnombresimp Is Nothing Then
                                    dtNombresImpuestos.Merge(dtnombresimp)
                                End If
                                dtFacturasImpuestos.Merge(dtFacturas)
                            End If
                        End If

                    End If
                Next

            End If

            ' The four keys are the contract with whatever handles callback2's FINISHED response:
            ' current list, cancelled list, tax names and invoice-tax rows.
            Dim dictionary As New Dictionary(Of String, Object)
            dictionary.Add("VIGENTES_LIST", m_listaMaestraVigente)
            dictionary.Add("CANCELADOS_LIST", m_listaMaestraCancelado)
            dictionary.Add("NOMBRES_IMPUESTOS", dtNombresImpuestos)
            dictionary.Add("FACTURAS_IMPUESTOS", dtFacturasImpuestos)

            callback2.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED", .Obj = dictionary})
        Catch ex As Exception
            ' Any exception, including one from a BAL query, is reported as ERROR instead of being
            ' thrown, so the background task always ends with a response.
            callback2.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("SearchData: {0}", ex.Message)})
        End Try
    End Sub

    ''' <summary>
    ''' Mes is an integer here, while SearchData takes month text. The resulting DataTable is sent
    ''' on callback, not callback2, and Callback_GralCallBack casts a FINISHED payload back to
    ''' DataTable.
    ''' </summary>
    Private Sub SearchMonthlySummary(ByVal gMaestraBAL As CLS_gMaestraBAL, ByVal Anio As Integer, ByVal Mes As Integer, ByVal Origen As String)
        Try
            Dim dtResumenMensual As DataTable

            dtResumenMensual = gMaestraBAL.GetResumenMensual(Anio, Mes, Origen)

            callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED", .Obj = dtResumenMensual})
        Catch ex As Exception
            callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("SearchMonthlySummary: {0}", ex.Message)})
        End Try
    End Sub

    Private Sub Relations_CollectionChanged(sender As Object, e As EventArgs)
        ' The element is cast to DataRelation, so this handler expects only relation changes. It
        ' renames on every change notification it receives.
        Dim dr As DataRelation = CType(CType(e, System.ComponentModel.CollectionChangeEventArgs).Element, DataRelation)
        ' Appending the counter keeps names unique when tables with the same name are related more
        ' than once. With a counter of 3, a child table named Detalle becomes Detalle3, and the
        ' next relation uses 4.
        dr.ChildTable.TableName = dr.ChildTable.TableName & DataSetCounter.ToString
        dr.RelationName = dr.RelationName & DataSetCounter.ToString
        DataSetCounter += 1
    End Sub


    ''' <summary>
    ''' AQUI SE BUSCA Y SE CREA LA CONEXION DEL PROYECTO
    ''' </summary>
    Private Function BuscaConexionEspirit(ByVal IDproy As Integer) As String

        Dim strCon As String = String.Empty
        Try
            Dim proyectoBAL As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
            Dim projectDAL As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
            ' The license service is activated before the project is looked up through the proxy.
            projectDAL.LicenseServiceActive()
            Dim proyectoInfo As New LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
            proyectoInfo = projectDAL.GetProject(IDproy)
            If proyectoInfo IsNot Nothing Then
                Dim ConfigBAL As New PROCNASA.BusinessLayer.CLS_Config99

                ' Returns the project's system connection string, or an empty string when the
                ' project id is not found.
                strCon = proyectoBAL.GetConnectionStringsObject(proyectoInfo).SystemConnectionString
            Else
                strCon = String.Empty
            End If

        Catch ex As Exception
            ' The rethrow keeps only the message, so the original exception type and stack trace
            ' are lost to callers.
            Throw New Exception(ex.Message)
        End Try

        Return strCon

    End Function

    ''' <summary>
    ''' Follows the same lookup as BuscaConexionEspirit but returns the DbSystem value instead of
    ''' the connection string. It returns empty text when the project is not found and rethrows with
    ''' only the message.
    ''' </summary>
    Private Function BuscaBaseDatosEspirit(ByVal IDproy As Integer) As String

        Dim strCon As String = String.Empty
        Try
            Dim proyectoBAL As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
            Dim projectDAL As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
            projectDAL.LicenseServiceActive()
            Dim proyectoInfo As New LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
            proyectoInfo = projectDAL.GetProject(IDproy)
            If proyectoInfo IsNot Nothing Then
                Dim ConfigBAL As New PROCNASA.BusinessLayer.CLS_Config99

                strCon = proyectoBAL.GetConnectionStringsObject(proyectoInfo).DbSystem
            Else
                strCon = String.Empty
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        Return strCon

    End Function

    ''' <summary>
    ''' Delegates the connection check to a new CLS_ExportarEspirit_BAL instance and returns its
    ''' result unchanged.
    ''' </summary>
    Private Function VerificaConexionEspirit(ByVal StringConexionEspirit As String) As Boolean

        Dim com As New CLS_ExportarEspirit_BAL

        Return com.VerificaConexionEspirit(StringConexionEspirit)

    End Function
    ''' <summary>
    ''' Delegates the empty-database check to a new CLS_ExportarEspirit_BAL instance and returns its
    ''' result unchanged.
    ''' </summary>
    Private Function CompruebaBaseVaciaEspirit(ByVal StringConexionEspirit As String) As Boolean

        Dim com As New CLS_ExportarEspirit_BAL

        Return com.CompruebaBaseVaciaEspirit(StringConexionEspirit)

    End Function
    Private Sub Callback_GralCallBack(ByVal sender As Object, ByVal e As PROCNASA.BackgroundTask.CLS_BackgroundResponse)
        Try
            ' Step values other than ERROR, MESSAGE and FINISHED are ignored.
            Select Case e.Response.StepCustom
                Case "ERROR"
                    MessageBox.Show(String.Format("El proceso terminó con error: {0}", e.Response.MssgError), "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Case "MESSAGE"
                    SetProgramMessage(e.Response.StrValue)

                Case "FINISHED"
                    ' FINISHED clears the accumulated vouchers, tax tables and
                    ' OrigenesConsultados. The next SearchData call therefore registers and
                    ' queries every origin again instead of skipping ones consulted earlier.
                    m_gMaestraCancList = New List(Of CLS_gMaestraInfo)
                    m_gMaestraVigeList = New List(Of CLS_gMaestraInfo)
                    OrigenesConsultados = New List(Of OrigenStruct)
                    dtNombresImpuestos = New DataTable
                    dtFacturasImpuestos = New DataTable

                    FormCtrL_GeneralAgrupaciones.m_anio = Convert.ToInt32(AnioSpinEdit.EditValue)
                    FormCtrL_GeneralAgrupaciones.m_Mes = MonthComboBoxEdit.SelectedItem.ToString

                    ' TryCast yields Nothing when the payload is not a DataTable, and
                    ' LoadPivotGridData receives that value. The year and month are set on the
                    ' control first, so it has the current period when the data loads.
                    FormCtrL_GeneralAgrupaciones.LoadPivotGridData(TryCast(e.Response.Obj, DataTable))
                    FormCtrL_GeneralAgrupaciones.FocusedCellChanged()
            End Select
        Catch ex As Exception

            ' Errors while handling the response, including ones raised by the pivot control, are
            ' shown to the user and not rethrown.
            MessageBox.Show(String.Format("Callback_GralCallBack: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region
End Class
End Namespace
