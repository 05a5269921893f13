' Lookup dialogs and header loading for the purchase-order form. Each Ayuda/Help routine fetches a
' DataTable from CLS_gControlOrdenCompra_BAL and passes it to ayudaF4x_. It then copies columns of
' the returned row into text boxes, and does nothing when that row is Nothing. An order is chosen
' first by the RFC and Total fields (HelpOrdenesCompras), then a line of that order
' (HelpPartidas), whose header table goes to SetOC. SetOC fills the totals from that header, falls
' back to tax amounts read from the invoice found by UUID, and stores those amounts in form
' fields, while FormIsValid checks, in order, the fields these lookups fill.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.OC
Imports LORVAVEX.PROCNASA.Funciones
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer

Namespace OC
Partial Public Class PurchaseOrderForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Lets the user pick a contract and writes its Contrato column into TextEditContrato; errors
    ''' are shown with the routine name as a prefix rather than thrown.
    ''' </summary>
    Private Sub AyudaContratos()

        Dim Dt As DataTable
        Dim dtContratos As DataRow
        Dim ctlContratos As New Core.BusinessLayer.OC.CLS_gControlOrdenCompra_BAL

        Try

            Dt = ctlContratos.AyudaContratos()

            ' The arguments after the title come in pairs; the first of each pair matches a column
            ' name read from the returned row.
            dtContratos = ayudaF4x_(Dt, "", "Ayuda contratos", "Contrato", "Contrato",
                                     "Descripcion", "Descripcion", "", "", "", "")

            ' Nothing means no selection was made, so the text box keeps its current value.
            If (Not dtContratos Is Nothing) Then

                TextEditContrato.Text = CStr(dtContratos.Item("Contrato"))

            End If

        Catch ex As Exception
            MessageBox.Show("AyudaContratos: " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Picks an expense concept and fills both the concept and its ledger account; FormIsValid
    ''' later rejects a concept whose account box is empty.
    ''' </summary>
    Private Sub AyudaGastos()

        Dim Dt As DataTable
        Dim dtGastos As DataRow
        Dim ctlGastos As New Core.BusinessLayer.OC.CLS_gControlOrdenCompra_BAL

        Try

            Dt = ctlGastos.AyudaGastos()

            dtGastos = ayudaF4x_(Dt, "", "Ayuda Gastos",
                                     "Descripcion", "Descripcion", "CuentaContable", "CuentaContable",
                                     "CtaContableRetIVA", "CtaContableRetIVA", "CtaContableRetISR", "CtaContableRetISR")

            If (Not dtGastos Is Nothing) Then

                TextEditGastos.Text = CStr(dtGastos.Item("Descripcion"))
                TextEditCtaContable.Text = CStr(dtGastos.Item("CuentaContable"))
                ' The account is locked once it comes from the lookup, so it stays tied to the
                ' chosen concept; no routine here unlocks it.
                TextEditCtaContable.ReadOnly = True

            End If

        Catch ex As Exception
            MessageBox.Show("AyudaGastos: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Picks a cost centre, showing its Clave in TextEditCentros and keeping the same Clave in the
    ''' CveCentroCosto field.
    ''' </summary>
    Private Sub AyudaCentros()

        Dim Dt As DataTable
        Dim dtcentros As DataRow
        Dim ctlCentros As New Core.BusinessLayer.OC.CLS_gControlOrdenCompra_BAL

        Try

            Dt = ctlCentros.AyudaCentrosCosto()

            dtcentros = ayudaF4x_(Dt, "", "Ayuda Centros Costo",
                                     "Clave", "Clave", "CentroCosto", "CentroCosto",
                                     "", "", "", "")

            If (Not dtcentros Is Nothing) Then

                CveCentroCosto = ""

                TextEditCentros.Text = CStr(dtcentros.Item("Clave"))
                CveCentroCosto = CStr(dtcentros.Item("Clave"))

            End If

        Catch ex As Exception
            MessageBox.Show("AyudaCentros: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Picks a supplier, showing its RFC in TextEditCveProv and its RazonSocial in
    ''' TextEditProveedor.
    ''' </summary>
    Private Sub AyudaProveedores()

        Dim Dt As DataTable
        Dim dtProveedores As DataRow
        Dim ctlProveedores As New Core.BusinessLayer.OC.CLS_gControlOrdenCompra_BAL

        Try

            Dt = ctlProveedores.AyudaProveedores()

            dtProveedores = ayudaF4x_(Dt, "", "Ayuda Proveedores",
                                     "RFC", "RFC", "RazonSocial", "Razon Social",
                                     "", "", "", "")

            If (Not dtProveedores Is Nothing) Then

                TextEditCveProv.Text = CStr(dtProveedores.Item("RFC"))
                TextEditProveedor.Text = CStr(dtProveedores.Item("RazonSocial"))

            End If

        Catch ex As Exception
            MessageBox.Show("AyudaProveedores: " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Lists the lines of the order in TextEditOC and lets the user pick one. It then binds that
    ''' line's DET table to the grid and passes its ENC table to SetOC.
    ''' </summary>
    Private Sub HelpPartidas()
        Try
            Dim ctl As New Core.BusinessLayer.OC.CLS_gControlOrdenCompra_BAL()
            Dim OrdenCompra As String = TextEditOC.Text.Trim
            ' An order must be chosen first; Trim turns an all-blank box into an empty string, so
            ' whitespace counts as no order.
            If String.IsNullOrWhiteSpace(OrdenCompra) Then
                MessageBox.Show("No hay una orden de compra seleccionada", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim dt As DataTable = Nothing


            ' Estatus chooses which of the two queries runs; for any value other than 1 or 2, dt
            ' stays Nothing and is still handed to ayudaF4x_.
            If Estatus = 1 Then
                dt = (New CLS_gControlOrdenCompra_BAL).GetPartidasByOCAndTotal1(OrdenCompra, Total)
            End If
            If Estatus = 2 Then
                dt = (New CLS_gControlOrdenCompra_BAL).GetPartidasByOCAndTotal2(OrdenCompra, Total)
            End If

            Dim dtrow As DataRow = ayudaF4x_(dt, "", "Partidas", "NUMPARTIDA", "Partida", "FechaAceptacion", "FechaAceptacion", "Moneda", "Moneda", "GranTotal", "GranTotal")

            If dtrow IsNot Nothing Then
                ButtonEditNumPartida.Text = dtrow.Item("NUMPARTIDA").ToString
                ' The chosen line is fetched again by order and line number, and the resulting
                ' DataSet is kept in DsPartidas.
                DsPartidas = ctl.GetPartida(OrdenCompra, dtrow.Item("NUMPARTIDA").ToString)
                If DsPartidas IsNot Nothing Then
                    GridControlProd.DataSource = DsPartidas.Tables("DET")
                    ' SetOC rethrows its errors with a SetOC prefix, so a failure there lands in
                    ' this method's Catch and is shown as a warning, after the grid was already
                    ' bound.
                    SetOC(DsPartidas.Tables("ENC"))
                End If
            End If

        Catch ex As Exception
            MessageBox.Show($"{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Lists purchase orders for the RFC and Total fields and writes the chosen OrdenCompra to
    ''' TextEditOC; it loads no lines, which HelpPartidas does afterwards.
    ''' </summary>
    Private Sub HelpOrdenesCompras()
        'Se obtienen las ordenes de compra por RFC
        Try
            Dim dt As DataTable = Nothing

            ' Same Estatus choice as in HelpPartidas, with the same Nothing result for other
            ' values.
            If Estatus = 1 Then
                dt = (New CLS_gControlOrdenCompra_BAL).GetOrdenesCompraByRfcAndTotal1(RFC, Total)
            End If
            If Estatus = 2 Then
                dt = (New CLS_gControlOrdenCompra_BAL).GetOrdenesCompraByRfcAndTotal2(RFC, Total)
            End If

            Dim dtrow As DataRow = ayudaF4x_(dt, "", "Ordenes de Compra", "OrdenCompra", "Orden", "FechaEntrega", "FechaEntrega", "Moneda", "Moneda", "GranTotal", "GranTotal")

            If dtrow IsNot Nothing Then
                ' Changing the order clears ButtonEditNumPartida, so a line must be picked again.
                If TextEditOC.Text.Trim <> dtrow.Item("OrdenCompra").ToString.Trim Then
                    ButtonEditNumPartida.Text = ""
                End If
                TextEditOC.Text = dtrow.Item("OrdenCompra").ToString
            End If

        Catch ex As Exception
            MessageBox.Show($"{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the required fields in a fixed order and stops at the first gap, so each call shows
    ''' at most one message; returns True only when all five checks pass.
    ''' </summary>
    Public Function FormIsValid() As Boolean

        ' Text is trimmed before testing, so a box holding only spaces fails the check.
        If String.IsNullOrWhiteSpace(TextEditOC.Text.Trim) Or String.IsNullOrEmpty(TextEditOC.Text.Trim) Then
            MessageBox.Show("Es necesario seleccionar una orden de compra", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        If String.IsNullOrWhiteSpace(ButtonEditNumPartida.Text.Trim) Or String.IsNullOrEmpty(ButtonEditNumPartida.Text.Trim) Then
            MessageBox.Show("Es necesario seleccionar una orden de pedido", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        If String.IsNullOrEmpty(TextEditGastos.Text) Or String.IsNullOrEmpty(TextEditGastos.Text.Trim) Then
            MessageBox.Show("Es necesario seleccionar un concepto de gasto.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        ' Requires a ledger account alongside the concept, since AyudaGastos fills the two as a
        ' pair.
        If Not String.IsNullOrEmpty(TextEditGastos.Text) And Not String.IsNullOrEmpty(TextEditGastos.Text.Trim) Then
            If String.IsNullOrEmpty(TextEditCtaContable.Text) Or String.IsNullOrEmpty(TextEditCtaContable.Text.Trim) Then
                MessageBox.Show("El concepto de gasto no contiene cuenta contable.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        End If

        If String.IsNullOrEmpty(TextEditCentros.Text) Or String.IsNullOrEmpty(TextEditCentros.Text.Trim) Then
            MessageBox.Show("Es necesario seleccionar un centro de consto", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Fills the total and tax boxes from the first row of the order-line header, using amounts
    ''' from the invoice identified by UUID where the line has none.
    ''' </summary>
    Private Sub SetOC(dtPartida As DataTable)
        Try
            If dtPartida IsNot Nothing Then

                'Obtenemos los datos de la factura (forma del sat)
                Dim maestro As New CLS_gMaestraInfo
                Dim maestroBal As New CLS_gMaestraBAL
                ' maestro.ID keys every tax query below, and maestro.Subtotal and Descuento serve
                ' as fallbacks further down.
                maestro = maestroBal.GetEntityObjectsByUUID(UUID)
                Dim trasladosBAL As New CLS_gTrasladosBAL
                Dim traslado As New CLS_gTrasladosInfo

                ' Each lookup overwrites its form field only when a record comes back; otherwise
                ' the field keeps the value it held before this call, which may come from an
                ' earlier order line.
                traslado = trasladosBAL.GetEntityObjects($"IdComprobante={maestro.ID} and Clave_Impuesto='002'", New CLS_gMaestraDAL().ConnectionString)
                'Asignamos el valor del iva
                If traslado IsNot Nothing Then
                    IVATraslado = traslado.importe
                End If

                traslado = trasladosBAL.GetEntityObjects($"IdComprobante={maestro.ID} and Clave_Impuesto='003'", New CLS_gMaestraDAL().ConnectionString)
                'Asignamos el valor del ieps
                If traslado IsNot Nothing Then
                    IEPSTraslados = traslado.importe
                End If


                Dim retencionesBAL As New CLS_gRetencionesBAL
                Dim retencion As New CLS_gRetencionesInfo

                ' Withholdings use the same tax keys as transfers but through a separate BAL, so
                ' key '002' here feeds IVARetenciones, not IVATraslado.
                retencion = retencionesBAL.GetEntityObjects($"IdComprobante={maestro.ID} and Clave_Impuesto='001'", New CLS_gMaestraDAL().ConnectionString)

                If retencion IsNot Nothing Then
                    'asignamos el valor del isr
                    ISRRetenciones = retencion.importe
                End If

                retencion = retencionesBAL.GetEntityObjects($"IdComprobante={maestro.ID} and Clave_Impuesto='002'", New CLS_gMaestraDAL().ConnectionString)
                If retencion IsNot Nothing Then
                    'asignamos el valor del iva
                    IVARetenciones = retencion.importe
                End If

                retencion = retencionesBAL.GetEntityObjects($"IdComprobante={maestro.ID} and Clave_Impuesto='003'", New CLS_gMaestraDAL().ConnectionString)
                If retencion IsNot Nothing Then
                    'asignamos el valor del ieps
                    IEPSRetenciones = retencion.importe
                End If

                ' A line value is replaced by the fallback only when its text is empty or exactly
                ' "0"; e.g. TotalSubTotal "0" with maestro.Subtotal 1500 shows 1500, but "0.00" is
                ' kept as it is.
                TextEditSubtotal.Text = If(String.IsNullOrEmpty(dtPartida.Rows(0)("TotalSubTotal").ToString) Or
                                        dtPartida.Rows(0)("TotalSubTotal").ToString = "0",
                                       maestro.Subtotal, dtPartida.Rows(0)("TotalSubTotal").ToString)

                TextEditTotalDesc.Text = If(String.IsNullOrEmpty(dtPartida.Rows(0)("TotalDescuentos").ToString) Or
                                        dtPartida.Rows(0)("TotalDescuentos").ToString = "0",
                                       maestro.Descuento, dtPartida.Rows(0)("TotalDescuentos").ToString)

                TextEditTotalIVA.Text = If(String.IsNullOrEmpty(dtPartida.Rows(0)("TotalIVA").ToString) Or
                                        dtPartida.Rows(0)("TotalIVA").ToString = "0",
                                       IVATraslado, dtPartida.Rows(0)("TotalIVA").ToString)

                ' TipoIVA falls back to the literal "2" instead of an invoice amount.
                TextEditTipoIva.Text = If(String.IsNullOrEmpty(dtPartida.Rows(0)("TipoIVA").ToString) Or
                                        dtPartida.Rows(0)("TipoIVA").ToString = "0",
                                       "2", dtPartida.Rows(0)("TipoIVA").ToString)

                ' Moneda, TipoCambio, TotalGeneral, the freight and lease withholdings, and
                ' GranTotal are copied with no fallback, so a DBNull column shows as an empty box.
                TextEditMoneda.Text = dtPartida.Rows(0)("Moneda").ToString

                TextEditTipoCambio.Text = dtPartida.Rows(0)("TipoCambio").ToString

                TextEditTotalIESP.Text = If(String.IsNullOrEmpty(dtPartida.Rows(0)("IEPS").ToString) Or
                                        dtPartida.Rows(0)("IEPS").ToString = "0",
                                       IEPSTraslados, dtPartida.Rows(0)("IEPS").ToString)

                TextEditTotalGen.Text = dtPartida.Rows(0)("TotalGeneral").ToString

                TextEditRetIVA.Text = If(String.IsNullOrEmpty(dtPartida.Rows(0)("RetIVA").ToString) Or
                                        dtPartida.Rows(0)("RetIVA").ToString = "0",
                                       IVARetenciones, dtPartida.Rows(0)("RetIVA").ToString)


                TextEditRetISR.Text = If(String.IsNullOrEmpty(dtPartida.Rows(0)("RetISR").ToString) Or
                                        dtPartida.Rows(0)("RetISR").ToString = "0",
                                       ISRRetenciones, dtPartida.Rows(0)("RetISR").ToString)

                TextEditRetFletes.Text = dtPartida.Rows(0)("RetFlete").ToString

                TextEditRetIvaArren.Text = dtPartida.Rows(0)("RetIVAxArren").ToString

                TextEditRetISRArren.Text = dtPartida.Rows(0)("RetISRxArren").ToString

                TextEditGranTotal.Text = dtPartida.Rows(0)("GranTotal").ToString

                ' This overwrites any cost centre picked earlier through AyudaCentros with the one
                ' stored on the line.
                TextEditCentros.Text = dtPartida.Rows(0)("CentroCosto").ToString

                If Not String.IsNullOrEmpty(TextEditOC.Text) Then
                    TextEditContrato.Text = gControlOrdenBAL.GetContratoOC(TextEditOC.Text)
                End If

                ' Runs after every box above is filled, so it works on this line's amounts.
                ValidateAmountsAndProducts()

            End If
        Catch ex As Exception
            ' Rows(0) throws on a header table with no rows; that error and any other is rethrown
            ' with a SetOC prefix for the caller to show.
            Throw New Exception($"SetOC: {ex.Message}")
        End Try
    End Sub

End Class
End Namespace
