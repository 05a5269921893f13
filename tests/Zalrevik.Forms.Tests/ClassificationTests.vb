Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports Xunit

''' <summary>Option GAE's catalogue of classifications and its delete dialog.</summary>
Public Class ClassificationTests

    <Fact>
    Public Sub Deleting_AClassification_OffersOnlyThoseOfItsOriginAndType()
        StartProgram("FormsTests")
        Dim bal As New CLS_AgrupacionesBAL
        ' A GUID in the name keeps the classification unique in the shared FormsTests catalogue;
        ' Save returns its new id.
        Dim id = bal.Save(New CLS_AgrupacionesInfo With {.Nombre = "Gastos " & Guid.NewGuid().ToString("N"), .Origen = "Proveedores", .TipoComprobante = "egreso"})
        Dim offered As List(Of CLS_AgrupacionesInfo) = Nothing
        Using dialog As New LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.Clasificaciones.xGDC220010 With {.AgrupacionInfo = bal.GetEntityObjects(id)}
            Using New DialogWatcher(Function(f)
                                        ' The lookup's data source is captured when the dialog
                                        ' itself appears, and the callback returns False for every
                                        ' form.
                                        If f Is dialog Then offered = CType(Field(Of DevExpress.XtraEditors.LookUpEdit)(f, "AgrupacionesLookUpEdit").Properties.DataSource, List(Of CLS_AgrupacionesInfo))
                                        Return False
                                    End Function)
                dialog.ShowDialog()
            End Using
        End Using
        Assert.Contains(offered, Function(x) x.Nombre = CLS_AgrupacionesInfo.SinClasificar)
        ' Every classification offered, the unclassified one included, must share the origin
        ' Proveedores and the type egreso of the classification being deleted.
        Assert.All(offered, Sub(x) Assert.Equal("Proveedores/egreso", x.Origen & "/" & x.TipoComprobante))
    End Sub

End Class
