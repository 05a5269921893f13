' Registers a type E purchase order from a dataset that is already loaded. On Load it gets a new
' order number from the business layer, derives the line key "<number>-1" and calls SetOC. SetOC
' fills the header boxes from the "ENC" table and the grid from "DET", and reads tax amounts
' through the master record found by UUID_OC. The Ayuda* helpers open a picker over a
' business-layer table and copy the chosen row into text boxes that FormIsValid later requires.
' CargarArchivo builds an extra-document record for a file the user picks.
Imports LORVAVEX.PROCNASA.BaseDeDatos.DB
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Module1
Namespace OC
Partial Public Class PurchaseOrderForm2
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Propiedades"
    ''' <summary>
    ''' Expected to hold an "ENC" table, of which only row 0 is read, and a "DET" table for the
    ''' product grid; SetOC uses it only when it is not Nothing.
    ''' </summary>
    Public Property DatasetOC() As System.Data.DataSet
        Get
            Return m_DatasetOC
        End Get
        Set(ByVal value As System.Data.DataSet)
            m_DatasetOC = value
        End Set
    End Property
    ''' <summary>
    ''' SetOC uses this to find the master record; that record's ID keys every tax query.
    ''' </summary>
    Public Property UUID_OC As String
        Get
            Return m_UUID_OC
        End Get
        Set(ByVal value As String)
            m_UUID_OC = value
        End Set
    End Property
#End Region

#Region "Metodos y funciones"
    ''' <summary>
    ''' Fetches the contracts table and shows it in the picker with Contrato and Descripcion
    ''' columns; only Contrato is copied back. Errors go to a message box prefixed with the method
    ''' name and are not rethrown.
    ''' </summary>
    Private Sub AyudaContratos()
        Dim _BAL As New Core.BusinessLayer.OC.CLS_gControlOrdenCompra_BAL
        Try
            Dim DT As System.Data.DataTable = _BAL.AyudaContratos
            Dim ROW As System.Data.DataRow = PROCNASA.Funciones.ayudaF4x_(DT, "", _
                            "Ayuda contratos", _
                            "Contrato", "Contrato", _
                            "Descripcion", "Descripcion", _
                            "", "", "", _
                            "")
            ' When the picker returns Nothing, the text box keeps its previous value.
            If Not ROW Is Nothing Then
                Me.TextEditContrato.Text = ROW("Contrato")
            End If
        Catch ex As Exception
            MessageBox.Show("AyudaContratos: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies both the expense description and its ledger account, because FormIsValid rejects an
    ''' expense without an account. The retention account columns are shown in the picker but are
    ''' not copied.
    ''' </summary>
    Private Sub AyudaGastos()
        Dim _BAL As New Core.BusinessLayer.OC.CLS_gControlOrdenCompra_BAL
        Try
            Dim DT As System.Data.DataTable = _BAL.AyudaGastos
            Dim ROW As System.Data.DataRow = PROCNASA.Funciones.ayudaF4x_(DT, "", _
                            "Ayuda Gastos", _
                            "Descripcion", "Descripcion", _
                            "CuentaContable", "CuentaContable", _
                            "CtaContableRetIVA", "CtaContableRetIVA", _
                            "CtaContableRetISR", "CtaContableRetISR")
            If Not ROW Is Nothing Then
                Me.TextEditGastos.Text = ROW("Descripcion")
                Me.TextEditCtaContable.Text = ROW("CuentaContable")
                ' Nothing in this file sets ReadOnly back to False, so the account stays locked
                ' after the first pick.
                Me.TextEditCtaContable.ReadOnly = True
            End If
        Catch ex As Exception
            MessageBox.Show("AyudaGastos: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The chosen Clave fills the cost-centre box, which FormIsValid requires to be non-empty.
    ''' </summary>
    Private Sub AyudaCentros()
        Dim _BAL As New Core.BusinessLayer.OC.CLS_gControlOrdenCompra_BAL
        Try
            Dim DT As System.Data.DataTable = _BAL.AyudaCentrosCosto
            Dim ROW As System.Data.DataRow = PROCNASA.Funciones.ayudaF4x_(DT, "", _
                            "Ayuda Centros Costo", _
                            "Clave", "Clave", _
                            "CentroCosto", "CentroCosto", _
                            "", "", "", _
                            "")
            If Not ROW Is Nothing Then
                Me.TextEditCentros.Text = ROW("Clave")
            End If
        Catch ex As Exception
            MessageBox.Show("AyudaCentros: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the supplier key and name boxes from the RFC and RazonSocial fields of the chosen row.
    ''' </summary>
    Private Sub AyudaProveedores()
        Dim _BAL As New Core.BusinessLayer.OC.CLS_gControlOrdenCompra_BAL
        Try
            Dim DT As System.Data.DataTable = _BAL.AyudaProveedores
            Dim ROW As System.Data.DataRow = PROCNASA.Funciones.ayudaF4x_(DT, "", _
                            "Ayuda Proveedores", "RFC", "RFC", _
                            "RazonSocial", "Razon Social", "", "", "", "")
            If Not ROW Is Nothing Then
                Me.TextEditCveProv.Text = ROW("RFC")
                Me.TextEditProveedor.Text = ROW("RazonSocial")
            End If
        Catch ex As Exception
            MessageBox.Show("AyudaProveedores: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The order number and type "E" are always written; everything else runs only when DatasetOC
    ''' is set. If DatasetOC is Nothing, the boxes and the grid stay empty.
    ''' </summary>
    Private Sub SetOC()
        Me.TextEditOC.Text = Me.NumOCExpress
        Me.TextEditTipo.Text = Core.EntityObjects.OC.CLS_gControlOrdenCompra_Info.TipoOrdenCompra.E.ToString
        If Not Me.DatasetOC Is Nothing Then
            Dim E_SAT_gMaestraInfo As New Core.EntityObjects.CLS_gMaestraInfo
            Dim _BAL As New Core.BusinessLayer.CLS_gMaestraBAL
            ' The master record's ID becomes the IdComprobante filter for the five tax lookups
            ' below.
            E_SAT_gMaestraInfo = _BAL.GetEntityObjectsByUUID(UUID_OC)

            Dim _BALTraslados As New Core.BusinessLayer.CLS_gTrasladosBAL
            Dim E_SAT_gTrasladosInfo As New Core.EntityObjects.CLS_gTrasladosInfo
            ' Transferred taxes use key '002' for IVATraslado and key '003' for IEPSTraslados.
            ' When a lookup returns Nothing, the matching field keeps its previous value.
            E_SAT_gTrasladosInfo = _BALTraslados.GetEntityObjects(String.Format("IdComprobante={0} and Clave_Impuesto='002'", E_SAT_gMaestraInfo.ID), (New Core.DataLayer.CLS_gMaestraDAL).ConnectionString)
            If Not E_SAT_gTrasladosInfo Is Nothing Then
                Me.IVATraslado = E_SAT_gTrasladosInfo.importe
            End If
            E_SAT_gTrasladosInfo = _BALTraslados.GetEntityObjects(String.Format("IdComprobante={0} and Clave_Impuesto='003'", E_SAT_gMaestraInfo.ID), (New Core.DataLayer.CLS_gMaestraDAL).ConnectionString)
            If Not E_SAT_gTrasladosInfo Is Nothing Then
                Me.IEPSTraslados = E_SAT_gTrasladosInfo.importe
            End If

            ' Retentions use keys '001' for ISR, '002' for IVA and '003' for IEPS. One variable is
            ' reused, and each result is tested before it is copied.
            Dim _BALRetenciones As New Core.BusinessLayer.CLS_gRetencionesBAL
            Dim E_SAT_gRetencionesnfo As New Core.EntityObjects.CLS_gRetencionesInfo
            E_SAT_gRetencionesnfo = _BALRetenciones.GetEntityObjects(String.Format("IdComprobante={0} and Clave_Impuesto='001'", E_SAT_gMaestraInfo.ID), (New Core.DataLayer.CLS_gMaestraDAL).ConnectionString)
            If Not E_SAT_gRetencionesnfo Is Nothing Then
                Me.ISRRetenciones = E_SAT_gRetencionesnfo.importe
            End If
            E_SAT_gRetencionesnfo = _BALRetenciones.GetEntityObjects(String.Format("IdComprobante={0} and Clave_Impuesto='002'", E_SAT_gMaestraInfo.ID), (New Core.DataLayer.CLS_gMaestraDAL).ConnectionString)
            If Not E_SAT_gRetencionesnfo Is Nothing Then
                Me.IVARetenciones = E_SAT_gRetencionesnfo.importe
            End If
            E_SAT_gRetencionesnfo = _BALRetenciones.GetEntityObjects(String.Format("IdComprobante={0} and Clave_Impuesto='003'", E_SAT_gMaestraInfo.ID), (New Core.DataLayer.CLS_gMaestraDAL).ConnectionString)
            If Not E_SAT_gRetencionesnfo Is Nothing Then
                Me.IEPSRetenciones = E_SAT_gRetencionesnfo.importe
            End If

            ' Only the first header row is read, so ENC is treated as a single-row header.
            Me.TextEditCveProv.Text = Me.DatasetOC.Tables("ENC").Rows(0)("ClaveProveedor").ToString
            Me.TextEditProveedor.Text = Me.DatasetOC.Tables("ENC").Rows(0)("NombreProveedor").ToString
            ' FechaEntrega is parsed with the current culture and shown as a short date in the
            ' stamping-date box.
            Me.TextEditFechaTimbrado.Text = (Date.Parse(Me.DatasetOC.Tables("ENC").Rows(0)("FechaEntrega").ToString).ToShortDateString)
            Me.TextEditSubtotal.Text = Me.DatasetOC.Tables("ENC").Rows(0)("TotalSubTotal").ToString
            ' An empty TotalDescuentos is shown as 0, so the total below never sees a blank
            ' discount.
            Me.TextEditTotalDesc.Text = IIf(String.IsNullOrEmpty(Me.DatasetOC.Tables("ENC").Rows(0)("TotalDescuentos").ToString), 0, Me.DatasetOC.Tables("ENC").Rows(0)("TotalDescuentos").ToString)
            Me.TextEditTotalIVA.Text = Me.IVATraslado
            Me.TextEditTipoIva.Text = Me.DatasetOC.Tables("ENC").Rows(0)("TipoIVA").ToString
            Me.TextEditMoneda.Text = Me.DatasetOC.Tables("ENC").Rows(0)("Moneda").ToString
            Me.TextEditTipoCambio.Text = Me.DatasetOC.Tables("ENC").Rows(0)("TipoCambio").ToString
            Me.TextEditTotalIESP.Text = IEPSTraslados
            ' Total = subtotal − discount + IVA + IEPS, with empty boxes counted as 0 and the text
            ' converted to numbers late-bound. For example, 1000 − 50 + 160 + 0 gives 1110.
            ' Retentions are not subtracted here, and GranTotal comes straight from the dataset
            ' rather than from this sum.
            Me.TextEditTotalGen.Text = IIf(String.IsNullOrEmpty(Me.TextEditSubtotal.Text), 0, Me.TextEditSubtotal.Text) - IIf(String.IsNullOrEmpty(Me.TextEditTotalDesc.Text), 0, Me.TextEditTotalDesc.Text) + IIf(String.IsNullOrEmpty(Me.TextEditTotalIVA.Text), 0, Me.TextEditTotalIVA.Text) + IIf(String.IsNullOrEmpty(Me.TextEditTotalIESP.Text), 0, Me.TextEditTotalIESP.Text)
            Me.TextEditRetIVA.Text = IVARetenciones
            Me.TextEditRetISR.Text = ISRRetenciones
            ' Freight and leasing retentions are fixed at "0" and have no source in the dataset.
            Me.TextEditRetFletes.Text = "0"
            Me.TextEditRetIvaArren.Text = "0"
            Me.TextEditRetISRArren.Text = "0"
            Me.TextEditGranTotal.Text = Me.DatasetOC.Tables("ENC").Rows(0)("GranTotal").ToString

            ' Binding the DET table directly means edits in the grid are made to that table.
            Me.GridControlProd.DataSource = Me.DatasetOC.Tables("DET")
            Me.TextEditFolio.Text = E_SAT_gMaestraInfo.Folio
            ' An empty series is shown as "Sin Serie".
            Me.TextEditSerie.Text = IIf(String.IsNullOrEmpty(E_SAT_gMaestraInfo.Serie), "Sin Serie", E_SAT_gMaestraInfo.Serie)
            Me.TextEdituuid.Text = E_SAT_gMaestraInfo.uuid
            Me.CalcularImpuestos()
        End If

    End Sub
    ''' <summary>
    ''' Returns the chosen path, or an empty string when the dialog is cancelled. On OK it replaces
    ''' DocExtraInfo with a new record for the current order number, line "&lt;order&gt;-1", holding
    ''' one detail with the file path; on cancel the previous DocExtraInfo is kept.
    ''' </summary>
    Private Function CargarArchivo() As String
        Try
            Dim exportFile As String = String.Empty
            Dim dlg As New OpenFileDialog()
            ' This filter lists every file, whatever its extension.
            dlg.Filter = "*|*.*"

            If dlg.ShowDialog() = DialogResult.OK Then
                exportFile = dlg.FileName

                Me.DocExtraInfo = New Core.EntityObjects.OC.CLS_DocumentosExtrasInfo
                Me.DocExtraInfo.Num_Compra = Me.TextEditOC.Text
                Me.DocExtraInfo.NumPartida = String.Format("{0}-1", Me.TextEditOC.Text)
                Me.DocExtraInfo.Detalle = New List(Of Core.EntityObjects.OC.CLS_DocumentosExtrasDETInfo)
                Me.DocExtraDetInfo = New Core.EntityObjects.OC.CLS_DocumentosExtrasDETInfo

                Me.DocExtraDetInfo.Archivo = exportFile


                Me.DocExtraInfo.Detalle.Add(Me.DocExtraDetInfo)

            End If
            dlg.Dispose()

            Return exportFile

        Catch ex As Exception

            ' The caller gets a plain Exception that keeps only the original message.
            Throw New Exception(ex.Message)

        End Try
    End Function
    ''' <summary>
    ''' Uses the same formula as SetOC; call it after the subtotal, discount, IVA or IEPS box
    ''' changes. Text that is not a number throws during the implicit conversion.
    ''' </summary>
    Private Sub Recalcular()
        Me.TextEditTotalGen.Text = IIf(String.IsNullOrEmpty(Me.TextEditSubtotal.Text), 0, Me.TextEditSubtotal.Text) - IIf(String.IsNullOrEmpty(Me.TextEditTotalDesc.Text), 0, Me.TextEditTotalDesc.Text) + IIf(String.IsNullOrEmpty(Me.TextEditTotalIVA.Text), 0, Me.TextEditTotalIVA.Text) + IIf(String.IsNullOrEmpty(Me.TextEditTotalIESP.Text), 0, Me.TextEditTotalIESP.Text)
    End Sub
    Private Sub CalcularImpuestos()

    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows its message and
    ''' returns False. The order is: order number, line key, expense, account, cost centre.
    ''' </summary>
    Public Function FormIsValid() As Boolean
        If String.IsNullOrWhiteSpace(Me.TextEditOC.Text.Trim) Or String.IsNullOrEmpty(Me.TextEditOC.Text.Trim) Then
            MessageBox.Show("Es necesario seleccionar una orden de compra", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        ' Load sets NumPartida to "<number>-1", which is not empty, so this check passes after
        ' Load.
        If String.IsNullOrWhiteSpace(Me.NumPartida) Or String.IsNullOrEmpty(Me.NumPartida) Then
            MessageBox.Show("Es necesario seleccionar una orden de pedido", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        If String.IsNullOrEmpty(Me.TextEditGastos.Text) Or String.IsNullOrEmpty(Me.TextEditGastos.Text.Trim) Then
            MessageBox.Show("Es necesario seleccionar un concepto de gasto.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        ' This is reached only when an expense is present, so the account check applies only to a
        ' chosen expense.
        If Not String.IsNullOrEmpty(Me.TextEditGastos.Text) And Not String.IsNullOrEmpty(Me.TextEditGastos.Text.Trim) Then
            If String.IsNullOrEmpty(Me.TextEditCtaContable.Text) Or String.IsNullOrEmpty(Me.TextEditCtaContable.Text.Trim) Then
                MessageBox.Show("El concepto de gasto no contiene cuenta contable.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        End If
        If String.IsNullOrEmpty(Me.TextEditCentros.Text) Or String.IsNullOrEmpty(Me.TextEditCentros.Text.Trim) Then
            MessageBox.Show("Es necesario seleccionar un centro de consto", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function
#End Region

    ''' <summary>
    ''' The order of calls matters: NumOCExpress must exist before NumPartida is derived from it and
    ''' before SetOC writes it into TextEditOC.
    ''' </summary>
    Private Sub PurchaseOrderForm2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.FormNameBarStaticItem.Caption = Me.Name
        AddHandler Me.ButtonEditArchivo.LostFocus, AddressOf ButtonEditArchivo_LostFocus

        ' Each time the form loads, it asks the business layer for a new type E order number.
        Me.NumOCExpress = gControlOrdenBAL.NewOCExpress(Core.EntityObjects.OC.CLS_gControlOrdenCompra_Info.TipoOrdenCompra.E)
        Me.NumPartida = String.Format("{0}-1", Me.NumOCExpress)
        Me.SetOC()
    End Sub

    ''' <summary>
    ''' The editor button opens the contracts picker.
    ''' </summary>
    Private Sub TextEditContrato_ButtonPressed(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TextEditContrato.ButtonPressed
        Me.AyudaContratos()
    End Sub

    ''' <summary>
    ''' The editor button opens the expense picker, which also fills and locks the account box.
    ''' </summary>
    Private Sub TextEditGastos_ButtonPressed(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TextEditGastos.ButtonPressed
        Me.AyudaGastos()
    End Sub
End Class
End Namespace
