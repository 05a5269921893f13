Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion
Imports Xunit

''' <summary>Option GKC: the field equivalences the CFDI import writes through, loaded from the CSV chosen in its file dialog.</summary>
Public Class FieldEquivalencesTests

    ''' <summary>Types the path into a file dialog (Mono's) and presses its Open or Save button.</summary>
    Friend Shared Sub ChooseFile(ByVal Dialog As Form, ByVal Path As String)
        Dim all As New List(Of Control)
        Dim walk As Action(Of Control) = Sub(c)
                                             For Each k As Control In c.Controls
                                                 all.Add(k)
                                                 walk(k)
                                             Next
                                         End Sub
        walk(Dialog)
        all.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = Path
        all.OfType(Of Button)().First(Function(b) b.Text.Contains("Open") OrElse b.Text.Contains("Save")).PerformClick()
    End Sub

    <Fact>
    Public Sub GKC_LoadsTheChosenCsv_IntoTheFieldEquivalences()
        StartProgram("FormsGkc" & Date.Now.Ticks, Verify:=False)
        Dim csv = IO.Path.Combine(RepositoryRoot(), "LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.Importacion", "src", "gFieldsImport.csv")
        Dim run = RunOption("GKC", Function(f)
                                       If f.GetType().Name <> "DialogForm" Then Return False
                                       f.BeginInvoke(New Action(Sub() ChooseFile(f, csv)))
                                       Return True
                                   End Function)
        Assert.True(run.Saw("Proceso Finalizado Correctamente"), String.Join(" || ", run.Seen))

        ' One equivalence a source table of the CSV, with its column pairs in the file's order.
        Dim fields = New CLS_FieldsImport_BAL("").GetFieldsByProduct("Zalrevik")
        Assert.Equal({"ComplementosPagosDoctoRelacionado", "ComplementosPagosPago", "ImpuestosRetenciones", "ImpuestosTraslados", "gBitacora", "gComprobanteDET", "gComprobanteENC", "gMaestra"}, fields.Select(Function(x) x.BookOrigen).OrderBy(Function(x) x, StringComparer.Ordinal))
        Dim maestra = fields.Single(Function(x) x.BookOrigen = "gMaestra")
        Assert.Equal("gMaestra", maestra.BookDestino)
        Assert.Equal(35, maestra.Detalle.Count)
        Assert.Equal({"UUID", "uuid"}, {maestra.Detalle(1).CampoOrigen, maestra.Detalle(1).CampoDestino})
    End Sub

End Class
