Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports Xunit

''' <summary>Option GAE's catalogue of classifications, saved as its screen saves it.</summary>
Public Class ClassificationCatalogTests

    <Fact>
    Public Sub Renaming_AClassification_KeepsItsNumber()
        UseStandIn()
        Dim bal As New CLS_AgrupacionesBAL
        ' A GUID in the name keeps it unique across runs against the same database.
        Dim info As New CLS_AgrupacionesInfo With {.Nombre = "Gastos " & Guid.NewGuid().ToString("N"), .Origen = "Proveedores", .TipoComprobante = "ingreso"}
        Dim id = bal.Save(info)
        Dim count = bal.GetEntityObjects().Count

        info.Nombre = "Viáticos " & Guid.NewGuid().ToString("N")
        ' Saving the same object again returns the first number and adds no row, so the second
        ' Save updates the existing classification instead of inserting a new one.
        Assert.Equal(id, bal.Save(info))
        Assert.Equal(count, bal.GetEntityObjects().Count)
        Assert.Equal(info.Nombre, bal.GetEntityObjects(id).Nombre)
    End Sub

End Class
