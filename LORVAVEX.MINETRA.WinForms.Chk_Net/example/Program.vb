Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms

''' <summary>
''' Opens the Chk_Net dialogs the way their host does: asks the products service what this installation's
''' licence (its project in Projects.sys) offers, installs an offered satellite that is not installed here
''' (Producto.xml) with xCNC270010, updates an older one with xCNC280010 and records the new version.
''' </summary>
Public Module Program

    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Dim Project As CLS_ProjectInfo = If(New CLS_Project().DeserializeProjects()?.FirstOrDefault(), New CLS_ProjectInfo())
        Dim Installed = If(CType(CLS_ProductsProcess.LoadXML(), List(Of CLS_ProductsProcess.SateliteInfo)), New List(Of CLS_ProductsProcess.SateliteInfo))
        Dim Offered = CLS_ProductsProcess.GetProducts(Project)
        If Offered Is Nothing Then
            Console.WriteLine("The products service offers no satellite.")
            Return
        End If
        For Each Product In Offered
            Dim Current = Installed.FirstOrDefault(Function(s) s.NameSatelite = Product.Name)
            Console.WriteLine("{0}: installed {1}, offered {2}", Product.Name, If(Current?.VersionSatelite, "none"), Product.Version)
            If Current IsNot Nothing AndAlso Current.VersionSatelite = Product.Version Then Continue For
            Dim Dialog As Form
            If Current Is Nothing Then
                Dialog = New xCNC270010 With {.SatelliteName = Product.Name, .SatelliteVersion = Product.Version, .ProyectName = Project}
            Else
                Dialog = New xCNC280010 With {.SatelliteName = Product.Name, .SatelliteVersion = Product.Version, .ProyectName = Project}
            End If
            Dialog.ShowDialog()
            Dialog.Dispose()
            Dim Table = CLS_Process.ProcessTable
            If Table Is Nothing OrElse Table.Rows.Count = 0 OrElse CInt(Table.Rows(Table.Rows.Count - 1)("Proceso")) <> 100 Then Continue For
            If Current Is Nothing Then
                Current = New CLS_ProductsProcess.SateliteInfo With {.NameSatelite = Product.Name}
                Installed.Add(Current)
            End If
            Current.VersionSatelite = Product.Version
            CLS_ProductsProcess.SaveXML(Installed)
        Next
    End Sub

End Module
