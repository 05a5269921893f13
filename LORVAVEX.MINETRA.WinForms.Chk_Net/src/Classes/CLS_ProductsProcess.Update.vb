' Keeps the local list of products in step with a SOAP products service and exposes it to the UI.
' GetProducts calls the service with encrypted credentials in the SOAP header and maps each
' returned item to a CLS_ProductoSatelliteInfo. UpdateTableProducts saves those through the
' business layer, and getProductos reads the saved products back into a DataTable for a grid.
' GetURLBySatelliteVersion asks the same service for the installer data of one version. LoadXML
' and SaveXML keep a list of SateliteInfo in Producto.xml in the current directory.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Chk_Net
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Chk_Net
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService
Imports LORVAVEX.PROCNASA.GLOBAL


Namespace Classes
Public Class CLS_ProductsProcess

    ''' <summary>
    ''' In both service calls these values go through CLS_Encryption.Encrypt before being placed in
    ''' the SOAP header.
    ''' </summary>
    Private Const WebServiceUser As String = "wsuser"
    Private Const WebServicePass As String = "YOUR_SERVICE_PASSWORD"

    ''' <summary>
    ''' Resolved against Environment.CurrentDirectory, not the startup folder, so the file location
    ''' follows the working directory.
    ''' </summary>
    Public Const filename As String = "Producto.xml"

    ''' <summary>
    ''' Builds the grid table from products already in the database. Only name, version, description
    ''' and URL are filled; IsInstalled and HasUpdate start False, the icon is Nothing, and
    ''' SerialKey and ExpirationDate stay unset. A null or empty list gives the columns with no
    ''' rows, and errors are rethrown with the method name prefixed.
    ''' </summary>
    Public Shared Function getProductos() As DataTable
        Try
            'Creamos que tipos de datos se guardaran en el Grid
            Dim Productos As New DataTable("AppExtAssemblies")
            Productos.Columns.Add("AssemblyName", GetType(System.String))
            Productos.Columns.Add("AssemblyDescription", GetType(System.String))
            Productos.Columns.Add("AssemblyIcon", GetType(System.Drawing.Image))
            Productos.Columns.Add("IsInstalled", GetType(Boolean))
            Productos.Columns.Add("MoreInfoUrl", GetType(String))
            Productos.Columns.Add("SerialKey", GetType(String))
            Productos.Columns.Add("ExpirationDate", GetType(String))
            Productos.Columns.Add("HasUpdate", GetType(Boolean))
            Productos.Columns.Add("AssemblyVersion", GetType(String))

            Dim BL_Producto As New CLS_ProductoSatelliteBAL() With {.ConnectionString = CONFIG.SystemConnectionString}
            Dim Temp As List(Of CLS_ProductoSatelliteInfo) = BL_Producto.GetProductos()
            Dim row As DataRow
            If Temp IsNot Nothing AndAlso Temp.Count > 0 Then
                For Each item In Temp
                    'Con base a los productos obtenidos vamos a crear la lista de productos que se van a mostar en el grid
                    row = Productos.NewRow()
                    row("AssemblyName") = item.Name
                    row("AssemblyVersion") = item.Version
                    row("AssemblyDescription") = item.Description
                    row("IsInstalled") = False
                    row("HasUpdate") = False
                    row("AssemblyIcon") = Nothing
                    row("MoreInfoUrl") = item.URL
                    Productos.Rows.Add(row)
                Next
            End If
            Return Productos
        Catch ex As Exception
            Throw New Exception($"getProductos: {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the service yielded at least one product and each was saved.
    ''' GetProducts returns Nothing rather than an empty list, so with no products the Count call
    ''' throws and the catch returns False. A service or save failure also returns False, and
    ''' products saved before the failure stay saved.
    ''' </summary>
    Public Shared Function UpdateTableProducts(Project As CLS_ProjectInfo) As Boolean
        UpdateTableProducts = False
        Try
            Dim Productos As List(Of CLS_ProductoSatelliteInfo) = GetProducts(Project)
            If Productos.Count > 0 Then
                Dim BL_Producto As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_ProductoSatelliteBAL() With {.ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString}
                For Each item In Productos
                    BL_Producto.SaveByName(item)
                Next
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Only checks that the host name of the products service (its setting) resolves through DNS; no
    ''' connection is opened, so a resolved name with no reachable server still returns True.
    ''' </summary>
    Public Shared Function IsConectedToInternet() As Boolean
        Try
            Dim ipEntry As IPHostEntry = Dns.GetHostEntry(New Uri(New ProductsService.Service().Url).Host)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Temp is declared Object so the service result can be read late-bound through Length and
    ''' looped over as CLS_ProductoInfo. Returns Nothing when the service gives nothing or an empty
    ''' array, otherwise the mapped list in service order. Any failure is rethrown with the prefix
    ''' GetProjects.
    ''' </summary>
    Public Shared Function GetProducts(Project As CLS_ProjectInfo) As List(Of CLS_ProductoSatelliteInfo)
        GetProducts = Nothing
        Try
            Dim Temp As Object = New List(Of CLS_ProductoInfo)
            Using WS As New ProductsService.Service
                WS.AuthSoapHdValue = New ProductsService.AuthSoapHd
                WS.AuthSoapHdValue.UserName = CLS_Encryption.Encrypt(WebServiceUser)
                WS.AuthSoapHdValue.Password = CLS_Encryption.Encrypt(WebServicePass)
                Temp = WS.GetProductos(Project.LicenseSerial, Project.Id)
            End Using

            If Temp IsNot Nothing AndAlso Temp.Length > 0 Then
                Dim CollectionAux As New List(Of CLS_ProductoSatelliteInfo)
                For Each item As CLS_ProductoInfo In Temp
                    Dim mAux As New CLS_ProductoSatelliteInfo
                    mAux.Name = item.Nombre
                    mAux.URL = item.URL
                    mAux.Version = item.Version
                    mAux.Description = item.Descripcion
                    CollectionAux.Add(mAux)
                Next
                If CollectionAux.Count > 0 Then
                    Return CollectionAux
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("GetProjects: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when the service has no installer for the version; a failed call throws,
    ''' so callers can tell a missing installer from a failed call.
    ''' </summary>
    Public Shared Function GetURLBySatelliteVersion(Satellite As String, Version As String) As CLS_InstalacionInfo
        GetURLBySatelliteVersion = Nothing
        Try
            Dim Temp As CLS_InstalacionInfo
            Using WS As New Service
                WS.AuthSoapHdValue = New AuthSoapHd
                WS.AuthSoapHdValue.UserName = CLS_Encryption.Encrypt(WebServiceUser)
                WS.AuthSoapHdValue.Password = CLS_Encryption.Encrypt(WebServicePass)
                Temp = WS.GetInstalacion(Satellite, Version)
            End Using
            If Temp IsNot Nothing Then
                Return Temp
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("GetURLBySatelliteVersion: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Returns an Object holding a List(Of SateliteInfo), or Nothing when Producto.xml is absent,
    ''' so callers must check the result and cast it. Unreadable XML is rethrown with the prefix
    ''' LoadXML.
    ''' </summary>
    Public Shared Function LoadXML() As Object
        Try
            Dim result As Object = Nothing
            Dim filePath = Path.Combine(Environment.CurrentDirectory, filename)

            If File.Exists(filePath) Then
                Using str As StreamReader = New StreamReader(filePath)
                    Dim serializer As XmlSerializer = New XmlSerializer(GetType(List(Of SateliteInfo)))
                    result = serializer.Deserialize(str)
                End Using
            End If
            Return result
        Catch ex As Exception
            Throw New Exception(String.Format("LoadXML:{0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' A Nothing argument is written as an empty list, so a successful call always leaves a file.
    ''' The XML is built in memory and then written with WriteAllBytes, which replaces any existing
    ''' file. Encoding.UTF8 makes the writer put a byte-order mark first.
    ''' </summary>
    Public Shared Sub SaveXML(Satelite As List(Of SateliteInfo))
        Try
            If Satelite Is Nothing Then
                Satelite = New List(Of SateliteInfo)
            End If
            Using ms As MemoryStream = New MemoryStream()
                Using sw As StreamWriter = New StreamWriter(ms, Encoding.UTF8)
                    ' The serializer is built for the list's runtime type, List(Of SateliteInfo),
                    ' the same type LoadXML deserializes.
                    Dim serializer As XmlSerializer = New XmlSerializer(Satelite.GetType())
                    serializer.Serialize(sw, Satelite)
                    Dim xmlString = Encoding.UTF8.GetString(ms.ToArray())
                    Dim filePath = Path.Combine(Environment.CurrentDirectory, filename)
                    File.WriteAllBytes(filePath, ms.ToArray())
                End Using
            End Using
        Catch ex As Exception
            Throw New Exception(String.Format("SaveXML:{0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Element type of the list in Producto.xml. XmlSerializer writes each public property as an
    ''' element named after it, so after a property is renamed, files saved before the rename lose
    ''' that value on load.
    ''' </summary>
    Public Class SateliteInfo
        Public Property NameSatelite As String
        Public Property VersionSatelite As String
        Public Property NameDll As String
        Public Property VersionDll As String
    End Class

End Class
End Namespace
