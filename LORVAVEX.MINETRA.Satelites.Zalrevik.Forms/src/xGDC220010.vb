' Builds a grid of menu entries, each a display name paired with a short code, and runs the code
' of the focused row when the start button is clicked. Load fills the grid from CreateSourceTable.
' The click handler reads the focused row's "Parametro" text and passes it to ExecuteOption.
' ExecuteOption hands the code to CLS_MenuOption with this form as parent, using the bEnableEvents
' flag to keep a second option from starting while one runs.
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Classes

Public Class xGDC220010

    Private Sub xGDC220010_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ' If building the table fails, the message is shown and the form still opens with an
            ' empty grid.
            Me.GridControl1.DataSource = CreateSourceTable()

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

    End Sub

    Private Sub StartBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles StartBarButtonItem.ItemClick

        Try

            ' Nothing runs when no row is focused or the code cell is empty.
            If GridView1.GetFocusedDataRow IsNot Nothing Then
                Dim parametro As String = GridView1.GetFocusedRowCellDisplayText("Parametro")

                If Not String.IsNullOrEmpty(parametro) Then
                    ExecuteOption(parametro)
                End If
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

    End Sub

    ''' <summary>
    ''' Names and codes are paired by index, so both arrays must keep the same length and order. For
    ''' example, the third name "Bitacora" gets the third code "GAJ". A shorter code array would
    ''' raise an index error partway through.
    ''' </summary>
    Private Function CreateSourceTable() As DataTable

        Try

            Dim dt As New DataTable
            Dim dc As DataColumn

            dc = New DataColumn("Nombre")
            dt.Columns.Add(dc)

            dc = New DataColumn("Parametro")
            dt.Columns.Add(dc)

            Dim Nombre() As String = New String() {"Importar xml",
                                                   "Comprobantes importados",
                                                   "Bitacora",
                                                   "Resumen anual",
                                                   "Configuracion general",
                                                   "Configuracion de empresas",
                                                   "Catalogo de agrupaciones",
                                                   "CHK",
                                                   "LLenar books adicionales",
                                                   "Verificar gMaestra-Recibonet",
                                                   "Grupos de comprobantes"}

            Dim Parametro() As String = New String() {"GAB",
                                                      "GAD",
                                                      "GAJ",
                                                      "GAK",
                                                      "GAI",
                                                      "GAC",
                                                      "GAE",
                                                      "GAA",
                                                      "GAR",
                                                      "GAS",
                                                      "GAT"}


            Dim cont As Integer = 0

            For Each opc As String In Nombre

                Dim dr As DataRow
                dr = dt.NewRow
                dr(0) = opc
                dr(1) = Parametro(cont)
                cont += 1
                dt.Rows.Add(dr)

            Next

            Return dt


        Catch ex As Exception
            ' Only the message passes to the caller; the original exception type is not kept.
            Throw New Exception(ex.Message)
        End Try

    End Function

#Region "Menu Options"

    Private Sub ExecuteOption(ByVal OptionName As String)

        ' A click that arrives while an option is running is ignored, because the flag is still
        ' False.
        If bEnableEvents Then

            bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor

            Try

                Dim MenuOption As New CLS_MenuOption(OptionName)
                ' ParentForm is set before PerformOption so the option has its parent form when it
                ' runs.
                MenuOption.ParentForm = Me
                MenuOption.PerformOption()

            Catch ex As Exception
                MessageBox.Show(String.Format("{0}", ex.Message))
            Finally

                ' The Finally block runs even when the option throws, so the program message, the
                ' flag and the cursor are always reset.
                SetProgramMessage("")
                bEnableEvents = True
                Me.Cursor = Cursors.Default

            End Try

        End If

    End Sub

#End Region


End Class
