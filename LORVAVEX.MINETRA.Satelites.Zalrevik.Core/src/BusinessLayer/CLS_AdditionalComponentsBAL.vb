Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer
    ''' <summary>
    ''' Outer business object that turns downloaded invoice XML files into rows of several eBook
    ''' books: clients, suppliers, workers and three kinds of product book. It holds the connection
    ''' string that every nested helper class below receives through its object initializer, so
    ''' ConnectionString must be set before FillAdditionalBooks or FillMissingInformation is called.
    ''' </summary>
    Public Class CLS_AdditionalComponentsBAL
        Public Property ConnectionString As String
        Public Property Transaction As CLS_SqlCommandWithTransaction
        ''' <summary>
        ''' Takes the system connection string from [GLOBAL].CONFIG when it is not empty; otherwise
        ''' ConnectionString stays Nothing until a caller assigns it, and the nested helpers built
        ''' later get that same Nothing.
        ''' </summary>
        Public Sub New()
            If Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then
                ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            End If
        End Sub


        ''' <summary>
        ''' Walks every record returned by CLS_gMaestraBAL.GetEntityObjects, downloads each record's
        ''' XML to a local file, imports that file into the books chosen by the record's Origen, and
        ''' then removes the file. Nothing runs when the list is Nothing or empty.
        ''' </summary>
        Public Sub FillMissingInformation()
            ' Any failure, from listing the records to importing one file, leaves the method as a
            ' new Exception that carries only the original message; a failing file stops the loop,
            ' so later records are not processed in that call.
            Try
                Dim bal As New CLS_gMaestraBAL
                Dim CFDList As List(Of EntityObjects.CLS_gMaestraInfo) = bal.GetEntityObjects()
                If Not CFDList Is Nothing AndAlso CFDList.Count > 0 Then
                    For Each cfd As EntityObjects.CLS_gMaestraInfo In CFDList
                        ' Records with no XML value are skipped, so no download or import is
                        ' attempted for them.
                        If Not String.IsNullOrEmpty(cfd.XML) Then
                            ' DownloadXml is given the record's XML value and returns a file path;
                            ' that path is the input that FillAdditionalBooks reads and the one
                            ' that is deleted afterwards.
                            Dim path As String = bal.DownloadXml(cfd.XML)
                            Call FillAdditionalBooks(cfd.Origen, path)
                            ' Deletion is best effort: an error while removing the downloaded file
                            ' is swallowed, so a locked or missing file does not abort the
                            ' remaining records.
                            Try
                                IO.File.Delete(path)
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                    Throw New Exception("Proceso terminado.")
                End If
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Imports one XML file straight into the database books selected by Origen. AutoImport,
        ''' when given, is read by fixed position: 0 client, 1 supplier, 2 worker, 3 product, 4
        ''' supplier product, 5 worker product. Each branch reads two positions, so the list must
        ''' reach index 3, 4 or 5 for that branch or the List indexer throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public Sub FillAdditionalBooks(Origen As String, xmlPath As String, Optional AutoImport As List(Of Boolean) = Nothing)
            Dim cfgBal = New CLS_GeneralConfigBAL With {.ConnectionString = Me.ConnectionString}
            Dim cfg = New EntityObjects.CLS_GeneralConfigInfo
            cfg = cfgBal.GetGeneralConfig()
            ' Origen must match one of the three literal texts exactly; any other value falls
            ' through every Case and nothing is imported.
            Select Case Origen
                Case "Clientes"
                    'Importar Cliente
                    Dim b1 As New eClient With {.ConnectionString = Me.ConnectionString}
                    Dim b2 As New eProduct With {.ConnectionString = Me.ConnectionString}

                    ' With a flag list each of the two saves runs only if its own flag is True;
                    ' for example a list of six entries with position 0 True and position 3 False
                    ' saves the client but not the products of a Clientes file.
                    If Not AutoImport Is Nothing Then
                        If AutoImport(0) Then
                            b1.SaveClient(xmlPath)
                        End If
                        If AutoImport(3) Then
                            b2.SaveProduct(xmlPath)
                        End If
                    Else
                        ' Without a flag list both saves of the branch run, client first and then
                        ' products, each checking existence on its own before writing.
                        b1.SaveClient(xmlPath)
                        b2.SaveProduct(xmlPath)
                    End If

                ' Supplier invoices use flag positions 1 and 4: the issuer becomes a supplier and
                ' each concept a supplier product.
                Case "Proveedores"
                    'Importar Proveedor
                    Dim b3 As New eSupplier With {.ConnectionString = Me.ConnectionString}
                    Dim b4 As New eProductSupplier With {.ConnectionString = Me.ConnectionString}

                    If Not AutoImport Is Nothing Then
                        If AutoImport(1) Then
                            b3.SaveSupplier(xmlPath)
                        End If
                        If AutoImport(4) Then
                            b4.SaveProductSupplier(xmlPath)
                        End If
                    Else
                        b3.SaveSupplier(xmlPath)
                        b4.SaveProductSupplier(xmlPath)
                    End If

                ' Payroll receipts use flag positions 2 and 5: the receiver becomes an employee
                ' record and each perception, deduction, overtime and disability entry a worker
                ' product.
                Case "Recibos de Nómina"
                    'Importar Trabajador
                    Dim b5 As New eTrabajador With {.ConnectionString = Me.ConnectionString}
                    Dim b6 As New eProductTrabajador With {.ConnectionString = Me.ConnectionString}

                    If Not AutoImport Is Nothing Then
                        If AutoImport(2) Then
                            b5.SaveTrabajador(xmlPath)
                        End If
                        If AutoImport(5) Then
                            b6.SaveProductTrabajador(xmlPath)
                        End If
                    Else
                        b5.SaveTrabajador(xmlPath)
                        b6.SaveProductTrabajador(xmlPath)
                    End If
            End Select
        End Sub
        ''' <summary>
        ''' In-memory variant of FillAdditionalBooks: instead of writing to the database, each
        ''' helper merges the rows it builds into the matching ByRef dataset, which may start as
        ''' Nothing and is then replaced by the freshly built dataset. All six helpers are created
        ''' up front, but only the two for the matching Origen are used.
        ''' </summary>
        Public Sub FillAdditionalBooks(Origen As String, xmlPath As String, ByRef ClientsBookDataSet As CLS_BookDataset, ByRef SuppliersBookDataSet As CLS_BookDataset, ByRef TrabajadoresBookDataSet As CLS_BookDataset, ByRef ProductBookDataSet As CLS_BookDataset, ByRef SupplierProductBookDataSet As CLS_BookDataset, ByRef TrabajadorProductBookDataSet As CLS_BookDataset)
            Try
                'Importar
                Dim b1 As New eClient With {.ConnectionString = Me.ConnectionString}
                Dim b2 As New eProduct With {.ConnectionString = Me.ConnectionString}
                Dim b3 As New eSupplier With {.ConnectionString = Me.ConnectionString}
                Dim b4 As New eProductSupplier With {.ConnectionString = Me.ConnectionString}
                Dim b5 As New eTrabajador With {.ConnectionString = Me.ConnectionString}
                Dim b6 As New eProductTrabajador With {.ConnectionString = Me.ConnectionString}
                ' Each branch touches just its two datasets; the other four ByRef arguments come
                ' back unchanged.
                Select Case Origen
                    Case "Clientes"
                        b1.SaveClient(xmlPath, ClientsBookDataSet)
                        b2.SaveProduct(xmlPath, ProductBookDataSet)
                    Case "Proveedores"
                        b3.SaveSupplier(xmlPath, SuppliersBookDataSet)
                        b4.SaveProductSupplier(xmlPath, SupplierProductBookDataSet)
                    Case "Recibos de Nómina"
                        b5.SaveTrabajador(xmlPath, TrabajadoresBookDataSet)
                        b6.SaveProductTrabajador(xmlPath, TrabajadorProductBookDataSet)
                End Select
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
        End Sub
#Region "eClient"
        ''' <summary>
        ''' Client book helper; it inherits DefaultBooks.Client, whose ConnectionString it uses for
        ''' every book, template and subset object it creates.
        ''' </summary>
        Public Class eClient
            Inherits eBook.BusinessLayer.DefaultBooks.Client

            ''' <summary>
            ''' Description under which the client view template is looked up and saved; SubsetCode
            ''' is the key for the subset configuration that points at that view.
            ''' </summary>
            Public Const eClient_Zalrevik As String = "eClient_Zalrevik_View"
            Public Const SubsetCode As String = "eClient_Zalrevik_Subset"

            ''' <summary>
            ''' Builds the client view over the eClient book and saves it, returning the saved
            ''' template Id. The view starts from the book's own template fields, shows six fields
            ''' in one column and hides all others.
            ''' </summary>
            Public Function GetOrCreateeClient_ZalrevikView() As Integer
                Dim v As New eBook.BusinessLayer.CLS_View With {.ConnectionString = Me.ConnectionString}
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                ' The eClient book must exist, because info.TemplateId and info.Id are read from
                ' the result without a check.
                Dim info As eBook.EntityObjects.CLS_BookInfo = cBalBook.GetBook("eClient")
                Dim t1 As New eBook.BusinessLayer.CLS_Template(info.TemplateId)
                ' Template looked up by the view's description; a positive Id here means the view
                ' was saved before.
                Dim t As New eBook.BusinessLayer.CLS_Template(eClient_Zalrevik)
                CType(v, eBook.BusinessLayer.CLS_Template).Description = eClient_Zalrevik
                ' The view takes the field list of the book's base template, and the base template
                ' Id is recorded as its ParentTemplate, so the layout edits below are made on that
                ' field list.
                CType(v, eBook.BusinessLayer.CLS_Template).Fields = t1.Fields
                CType(v, eBook.BusinessLayer.CLS_Template).BookId = info.Id
                CType(v, eBook.BusinessLayer.CLS_Template).ParentTemplate = t1.Id
                ' Carrying the earlier Id into the view before Save ties the saved view to the Id
                ' found under this description rather than leaving the Id unset.
                If Not t Is Nothing AndAlso t.Id > 0 Then
                    CType(v, eBook.BusinessLayer.CLS_Template).Id = t.Id
                End If
                ' Only fields named here stay visible; every other field of the base template is
                ' hidden by the Else branch below.
                Dim fieldNames As String() = {"RFC", "RazonSocial", "CveCtaContable", "DescCtaContable", "Departamento", "DescDepartamento"}
                ' Each listed field gets a fixed slot: Coord_Y steps by 20 from 5 and TabIndex
                ' counts from 1 in list order, so the sixth field, DescDepartamento, lands at Y
                ' 105 with TabIndex 6.
                For Each f As eBook.BusinessLayer.CLS_Template_Fields In CType(v, eBook.BusinessLayer.CLS_Template).Fields
                    If fieldNames.Contains(f.FieldName) Then
                        Select Case f.FieldName
                            Case "RFC"
                                f.Coord_Y = 5
                                f.TabIndex = 1
                                f.Hide = False
                            Case "RazonSocial"
                                f.Coord_Y = 25
                                f.TabIndex = 2
                                f.Hide = False
                                ' RazonSocial is the one client field given a width of 112.
                                f.Width = 112
                            Case "CveCtaContable"
                                f.Coord_Y = 45
                                f.TabIndex = 3
                                f.Hide = False
                            Case "DescCtaContable"
                                f.Coord_Y = 65
                                f.TabIndex = 4
                                f.Hide = False
                            Case "Departamento"
                                f.Coord_Y = 85
                                f.TabIndex = 5
                                f.Hide = False
                            Case "DescDepartamento"
                                f.Coord_Y = 105
                                f.TabIndex = 6
                                f.Hide = False
                        End Select
                        ' Every visible field shares the left edge at X 5, which together with the
                        ' Y steps stacks them in a single column.
                        f.Coord_X = 5
                        ' RFC and RazonSocial come from the invoice and are set read-only; the
                        ' accounting and department fields stay editable.
                        If (f.FieldName = "RFC") OrElse (f.FieldName = "RazonSocial") Then
                            f.Read_Only = True
                        End If
                    Else
                        ' Fields outside the list are hidden, not removed, so they remain part of
                        ' the view's field list.
                        f.Hide = True
                    End If
                Next
                ' The Id returned by Save is stored back in the view and returned, and
                ' GetOrCreateDefaultSubset uses it as the subset's SourceId.
                CType(v, eBook.BusinessLayer.CLS_Template).Id = CType(v, eBook.BusinessLayer.CLS_Template).Save()
                Return CType(v, eBook.BusinessLayer.CLS_Template).Id
            End Function

            ''' <summary>
            ''' Returns the stored client subset configuration, or creates and saves one when none
            ''' exists under SubsetCode. Returns Nothing when the eClient book has no positive Id.
            ''' </summary>
            Public Function GetOrCreateDefaultSubset() As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
                Dim subsetBal As New eBook.BusinessLayer.InternalBooks.CLS_SubSet With {.ConnectionString = Me.ConnectionString}
                ' An existing configuration is returned as stored; nothing in it, including its
                ' SourceId, is refreshed.
                Dim info = subsetBal.GetSubSetConfiguration(SubsetCode)
                If Not info Is Nothing Then
                    Return info
                End If
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                Dim bId As Integer = cBalBook.GetId("eClient")
                ' GetId returning zero or less means the eClient book was not found, and no subset
                ' or view is created.
                If bId > 0 Then
                    ' Reading SourceId calls GetOrCreateeClient_ZalrevikView, so the view is saved
                    ' as part of building this object, before the subset itself is saved.
                    info = New eBook.EntityObjects.InternalBooks.CLS_SubsetInfo With {
                        .AllowEdit = True, .AllowDelete = True,
                        .Code = SubsetCode, .DisplayEmailButton = True,
                        .DisplayExcelButton = True, .DisplayPreviewButton = True,
                        .SourceId = Me.GetOrCreateeClient_ZalrevikView,
                        .AllowEditOnGrid = True, .SourceType = eBook.EntityObjects.InternalBooks.CLS_SubsetInfo.eSubSetSourceType.Book,
                        .Title = "Clientes"
                    }
                    ' The Id from subsetBal.Save is written back so the returned info matches the
                    ' stored record.
                    info.Id = subsetBal.Save(info)
                    Return info
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Builds a one-row eClient dataset from the invoice receiver, or returns Nothing when
            ''' the receiver RFC is already in the client book, when the text carries neither
            ''' version marker, or when XmlPath is empty. The file is read twice: once as text to
            ''' find the version, then through the matching version's Comprobante.LoadFromFile.
            ''' </summary>
            Public Function GetClientFromXML(XmlPath As String) As eBook.BusinessLayer.CLS_BookDataset
                Dim entity As New EntityObjects.CLS_ComprobanteInfo
                Dim _ioBal As New CLS_IoXMLBAL
                ' The raw text is used only for the version test; the values stored come from the
                ' parsed Comprobante.
                entity.CFDXML = _ioBal.ReadTextFile(XmlPath, Nothing)
                Dim xmlText As String = entity.CFDXML

                ' InStr returns the 1-based position or 0, and Or on two integers is non-zero when
                ' either is found; a match at 40 with no capitalised match gives 40 Or 0 = 40,
                ' which counts as True. The XML prolog's version="1.0" matches neither test, and
                ' 3.2 is tested before 3.3.
                If InStr(1, xmlText, "version=""3.2") Or InStr(1, xmlText, "Version=""3.2") Then '3.2
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(XmlPath)
                            Dim Client As New eBook.BusinessLayer.DefaultBooks.Client With {.ConnectionString = Me.ConnectionString}
                            ' The receiver is the client on a customer invoice; the lookup is by
                            ' RFC only, so an existing client with that RFC keeps its stored data
                            ' and this invoice adds nothing.
                            Dim InBook As List(Of eBook.EntityObjects.DefaultBooks.CLS_ClientInfo) = Client.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {.RFC = Comprobante.Receptor.rfc})
                            If Not InBook Is Nothing AndAlso InBook.Count >= 1 Then
                                Return Nothing ' El elemento ya existe
                            End If
                            ' The condition 1 > 2 never holds, so no stored rows match it; the
                            ' dataset is used for its HeaderTable columns, into which the one new
                            ' row is added.
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eClient", "1 > 2", Nothing, Me.ConnectionString)
                            Dim dr As DataRow = bk.HeaderTable.NewRow
                            ' The 3.2 receiver carries a Domicilio, so the full address is copied;
                            ' NombreComercial repeats the receiver name because the invoice gives
                            ' only one name.
                            dr("Referencia") = Comprobante.Receptor.Domicilio.referencia
                            dr("RFC") = Comprobante.Receptor.rfc
                            dr("RazonSocial") = Comprobante.Receptor.nombre
                            dr("NombreComercial") = Comprobante.Receptor.nombre
                            dr("Calle") = Comprobante.Receptor.Domicilio.calle
                            dr("NoExterior") = Comprobante.Receptor.Domicilio.noExterior
                            dr("NoInterior") = Comprobante.Receptor.Domicilio.noInterior
                            dr("Colonia") = Comprobante.Receptor.Domicilio.colonia
                            dr("Localidad") = Comprobante.Receptor.Domicilio.localidad
                            dr("Municipio") = Comprobante.Receptor.Domicilio.municipio
                            dr("Estado") = Comprobante.Receptor.Domicilio.estado
                            dr("Pais") = Comprobante.Receptor.Domicilio.pais
                            dr("CodigoPostal") = Comprobante.Receptor.Domicilio.codigoPostal
                            bk.HeaderTable.Rows.Add(dr)
                            Return bk
                        Else
                            Return Nothing
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                ElseIf InStr(1, xmlText, "version=""3.3") Or InStr(1, xmlText, "Version=""3.3") Then '3.3
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(XmlPath)
                            Dim Client As New eBook.BusinessLayer.DefaultBooks.Client With {.ConnectionString = Me.ConnectionString}
                            Dim InBook As List(Of eBook.EntityObjects.DefaultBooks.CLS_ClientInfo) = Client.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {.RFC = Comprobante.Receptor.Rfc})
                            If Not InBook Is Nothing AndAlso InBook.Count >= 1 Then
                                Return Nothing ' El elemento ya existe
                            End If
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eClient", "1 > 2", Nothing, Me.ConnectionString)
                            Dim dr As DataRow = bk.HeaderTable.NewRow
                            ' Only Rfc and Nombre are taken from the 3.3 receiver; Referencia is
                            ' not assigned here and keeps the column's default.
                            dr("RFC") = Comprobante.Receptor.Rfc
                            dr("RazonSocial") = Comprobante.Receptor.Nombre
                            dr("NombreComercial") = Comprobante.Receptor.Nombre
                            ' Address columns are filled with empty text rather than left unset.
                            dr("Calle") = ""
                            dr("NoExterior") = ""
                            dr("NoInterior") = ""
                            dr("Colonia") = ""
                            dr("Localidad") = ""
                            dr("Municipio") = ""
                            dr("Estado") = ""
                            dr("Pais") = ""
                            dr("CodigoPostal") = ""
                            bk.HeaderTable.Rows.Add(dr)
                            Return bk
                        Else
                            Return Nothing
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                End If
                ' Reached when the text has neither version marker; callers treat Nothing as
                ' nothing to save.
                Return Nothing
            End Function

            ''' <summary>
            ''' Transaction variant of GetClientFromXML: the existence check runs through the given
            ''' transaction, so a client inserted earlier in the same transaction is seen and not
            ''' added twice.
            ''' </summary>
            Public Function GetClientFromXML(XmlPath As String, Transaction As CLS_SqlCommandWithTransaction) As eBook.BusinessLayer.CLS_BookDataset
                Dim entity As New EntityObjects.CLS_ComprobanteInfo
                Dim _ioBal As New CLS_IoXMLBAL
                entity.CFDXML = _ioBal.ReadTextFile(XmlPath, Nothing)
                Dim xmlText As String = entity.CFDXML

                If InStr(1, xmlText, "version=""3.2") Or InStr(1, xmlText, "Version=""3.2") Then '3.2
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(XmlPath)
                            ' This Client helper is created without a connection string; its
                            ' FindBy receives the transaction instead.
                            Dim Client As New eBook.BusinessLayer.DefaultBooks.Client
                            Dim InBook As List(Of eBook.EntityObjects.DefaultBooks.CLS_ClientInfo) = Client.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {.RFC = Comprobante.Receptor.rfc}, Transaction)
                            If Not InBook Is Nothing AndAlso InBook.Count >= 1 Then
                                Return Nothing ' El elemento ya existe
                            End If
                            ' Built with only the book name and condition, without the connection
                            ' string or the transaction.
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eClient", "1 > 2")
                            Dim dr As DataRow = bk.HeaderTable.NewRow
                            dr("Referencia") = Comprobante.Receptor.Domicilio.referencia
                            dr("RFC") = Comprobante.Receptor.rfc
                            dr("RazonSocial") = Comprobante.Receptor.nombre
                            dr("NombreComercial") = Comprobante.Receptor.nombre
                            dr("Calle") = Comprobante.Receptor.Domicilio.calle
                            dr("NoExterior") = Comprobante.Receptor.Domicilio.noExterior
                            dr("NoInterior") = Comprobante.Receptor.Domicilio.noInterior
                            dr("Colonia") = Comprobante.Receptor.Domicilio.colonia
                            dr("Localidad") = Comprobante.Receptor.Domicilio.localidad
                            dr("Municipio") = Comprobante.Receptor.Domicilio.municipio
                            dr("Estado") = Comprobante.Receptor.Domicilio.estado
                            dr("Pais") = Comprobante.Receptor.Domicilio.pais
                            dr("CodigoPostal") = Comprobante.Receptor.Domicilio.codigoPostal
                            bk.HeaderTable.Rows.Add(dr)
                            Return bk
                        Else
                            Return Nothing
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                ElseIf InStr(1, xmlText, "version=""3.3") Or InStr(1, xmlText, "Version=""3.3") Then '3.3
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(XmlPath)
                            Dim Client As New eBook.BusinessLayer.DefaultBooks.Client
                            Dim InBook As List(Of eBook.EntityObjects.DefaultBooks.CLS_ClientInfo) = Client.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {.RFC = Comprobante.Receptor.Rfc}, Transaction)
                            If Not InBook Is Nothing AndAlso InBook.Count >= 1 Then
                                Return Nothing ' El elemento ya existe
                            End If
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eClient", "1 > 2")
                            Dim dr As DataRow = bk.HeaderTable.NewRow
                            ' Unlike the non-transaction overload, this 3.3 branch sets Referencia
                            ' to empty text as well.
                            dr("Referencia") = ""
                            dr("RFC") = Comprobante.Receptor.Rfc
                            dr("RazonSocial") = Comprobante.Receptor.Nombre
                            dr("NombreComercial") = Comprobante.Receptor.Nombre
                            dr("Calle") = ""
                            dr("NoExterior") = ""
                            dr("NoInterior") = ""
                            dr("Colonia") = ""
                            dr("Localidad") = ""
                            dr("Municipio") = ""
                            dr("Estado") = ""
                            dr("Pais") = ""
                            dr("CodigoPostal") = ""
                            bk.HeaderTable.Rows.Add(dr)
                            Return bk
                        Else
                            Return Nothing
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Writes the client from the file through bkData.Update when GetClientFromXML produced
            ''' a row; when the client exists or the file is not 3.2 or 3.3, nothing is written.
            ''' </summary>
            Public Function SaveClient(ByVal XmlPath As String) As Integer
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetClientFromXML(XmlPath)
                ' A Nothing dataset, a missing HeaderTable or zero rows all mean there is nothing
                ' to insert.
                If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                    bkData.Update()
                End If
            End Function

            ''' <summary>
            ''' Same as SaveClient above, but both the existence check and the Update run inside the
            ''' given transaction, so the caller decides when the insert becomes permanent.
            ''' </summary>
            Public Function SaveClient(ByVal XmlPath As String, Transaction As CLS_SqlCommandWithTransaction) As Integer
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetClientFromXML(XmlPath, Transaction)
                If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                    bkData.Update(Transaction)
                End If
            End Function

            ''' <summary>
            ''' Merges the client from the file into a caller-held dataset without touching the
            ''' database; used by the ByRef FillAdditionalBooks overload to collect many files
            ''' before saving.
            ''' </summary>
            Public Function SaveClient(ByVal XmlPath As String, ByRef BookDataSet As eBook.BusinessLayer.CLS_BookDataset) As Boolean
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetClientFromXML(XmlPath)
                ' When the caller's dataset already has rows, the new row is appended to it;
                ' otherwise the caller's reference is replaced outright by the newly built
                ' dataset, which may itself be Nothing.
                If Not BookDataSet Is Nothing AndAlso Not BookDataSet.HeaderTable Is Nothing AndAlso BookDataSet.HeaderTable.Rows.Count > 0 Then
                    If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                        ' A new row is made from the caller's table and filled column by column
                        ' from the first built row, so every column of the built table must also
                        ' exist in the caller's table.
                        Dim dr = BookDataSet.HeaderTable.NewRow
                        For Each c As DataColumn In bkData.HeaderTable.Columns
                            dr(c.ColumnName) = bkData.HeaderTable.Rows(0)(c.ColumnName)
                        Next

                        ' Within the collected rows a client is unique by RFC: a second file for
                        ' the same receiver finds the earlier row and is not appended again.
                        Dim exist As DataRow() = BookDataSet.HeaderTable.Select("RFC = '" + dr("RFC") + "'")
                        If exist Is Nothing OrElse exist.Count < 1 Then
                            BookDataSet.HeaderTable.Rows.Add(dr)
                        End If
                    End If
                Else
                    ' When the caller's dataset was Nothing or empty, it takes the built dataset
                    ' as is, or Nothing if the client already exists in the book.
                    BookDataSet = bkData
                End If
                Return True
            End Function

        End Class
#End Region
#Region "eSupplier"
        ''' <summary>
        ''' Supplier book helper; suppliers are taken from the invoice issuer, while eClient takes
        ''' the receiver of the same kind of document.
        ''' </summary>
        Public Class eSupplier
            Inherits eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL

            Public Const eSupplier_Zalrevik As String = "eSupplier_Zalrevik_View"
            Public Const SubsetCode As String = "eSupplier_Zalrevik_Subset"

            ''' <summary>
            ''' Builds and saves the supplier view over the eSupplier book with the same six-field
            ''' single-column layout as the client view. Shadows hides any base member of the same
            ''' name, so a call through a base-class reference does not reach this method.
            ''' </summary>
            Public Shadows Function GetOrCreateeSupplier_ZalrevikView() As Integer
                Dim v As New eBook.BusinessLayer.CLS_View With {.ConnectionString = Me.ConnectionString}
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                Dim info As eBook.EntityObjects.CLS_BookInfo = cBalBook.GetBook("eSupplier")
                Dim t1 As New eBook.BusinessLayer.CLS_Template(info.TemplateId)
                Dim t As New eBook.BusinessLayer.CLS_Template(eSupplier_Zalrevik)
                CType(v, eBook.BusinessLayer.CLS_Template).Description = eSupplier_Zalrevik
                ' The supplier view starts from the eSupplier book's base template fields and
                ' records that template as its parent.
                CType(v, eBook.BusinessLayer.CLS_Template).Fields = t1.Fields
                CType(v, eBook.BusinessLayer.CLS_Template).BookId = info.Id
                CType(v, eBook.BusinessLayer.CLS_Template).ParentTemplate = t1.Id
                If Not t Is Nothing AndAlso t.Id > 0 Then
                    CType(v, eBook.BusinessLayer.CLS_Template).Id = t.Id
                End If
                Dim fieldNames As String() = {"RFC", "RazonSocial", "CveCtaContable", "DescCtaContable", "Departamento", "DescDepartamento"}
                For Each f As eBook.BusinessLayer.CLS_Template_Fields In CType(v, eBook.BusinessLayer.CLS_Template).Fields
                    If fieldNames.Contains(f.FieldName) Then
                        Select Case f.FieldName
                            Case "RFC"
                                f.Coord_Y = 5
                                f.TabIndex = 1
                                f.Hide = False
                            Case "RazonSocial"
                                f.Coord_Y = 25
                                f.TabIndex = 2
                                f.Hide = False
                                f.Width = 112
                            Case "CveCtaContable"
                                f.Coord_Y = 45
                                f.TabIndex = 3
                                f.Hide = False
                            Case "DescCtaContable"
                                f.Coord_Y = 65
                                f.TabIndex = 4
                                f.Hide = False
                            Case "Departamento"
                                f.Coord_Y = 85
                                f.TabIndex = 5
                                f.Hide = False
                            Case "DescDepartamento"
                                f.Coord_Y = 105
                                f.TabIndex = 6
                                f.Hide = False
                        End Select
                        f.Coord_X = 5
                        If (f.FieldName = "RFC") OrElse (f.FieldName = "RazonSocial") Then
                            f.Read_Only = True
                        End If
                    Else
                        f.Hide = True
                    End If
                Next
                CType(v, eBook.BusinessLayer.CLS_Template).Id = CType(v, eBook.BusinessLayer.CLS_Template).Save()
                Return CType(v, eBook.BusinessLayer.CLS_Template).Id
            End Function

            ''' <summary>
            ''' Returns or creates the supplier subset keyed by SubsetCode, titled Proveedores and
            ''' sourced from the supplier view; Nothing when the eSupplier book has no positive Id.
            ''' </summary>
            Public Function GetOrCreateDefaultSubset() As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
                Dim subsetBal As New eBook.BusinessLayer.InternalBooks.CLS_SubSet With {.ConnectionString = Me.ConnectionString}
                Dim info = subsetBal.GetSubSetConfiguration(SubsetCode)
                If Not info Is Nothing Then
                    Return info
                End If
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                Dim bId As Integer = cBalBook.GetId("eSupplier")
                If bId > 0 Then
                    info = New eBook.EntityObjects.InternalBooks.CLS_SubsetInfo With {
                        .AllowEdit = True, .AllowDelete = True,
                        .Code = SubsetCode, .DisplayEmailButton = True,
                        .DisplayExcelButton = True, .DisplayPreviewButton = True,
                        .SourceId = Me.GetOrCreateeSupplier_ZalrevikView,
                        .AllowEditOnGrid = True, .SourceType = eBook.EntityObjects.InternalBooks.CLS_SubsetInfo.eSubSetSourceType.Book,
                        .Title = "Proveedores"
                    }
                    info.Id = subsetBal.Save(info)
                    Return info
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Builds a one-row eSupplier dataset from the invoice issuer, or returns Nothing when
            ''' a supplier with that RFC is already stored, the path is empty or neither version
            ''' marker is present.
            ''' </summary>
            Public Function GetSupplierFromXML(XmlPath As String) As eBook.BusinessLayer.CLS_BookDataset
                Dim entity As New EntityObjects.CLS_ComprobanteInfo
                Dim _ioBal As New CLS_IoXMLBAL
                entity.CFDXML = _ioBal.ReadTextFile(XmlPath, Nothing)
                Dim xmlText As String = entity.CFDXML

                If InStr(1, xmlText, "version=""3.2") Or InStr(1, xmlText, "Version=""3.2") Then '3.2
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(XmlPath)
                            Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL With {.ConnectionString = Me.ConnectionString}
                            ' The existence check is by issuer RFC, so one supplier row per RFC is
                            ' created no matter how many of its invoices are imported.
                            Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo With {.RFC = Comprobante.Emisor.rfc})
                            If Not ifExist Is Nothing AndAlso ifExist.Count >= 1 Then
                                Return Nothing ' El elemento ya existe
                            End If
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eSupplier", "1 > 2", Nothing, Me.ConnectionString)
                            Dim dr As DataRow = bk.HeaderTable.NewRow
                            ' In the 3.2 branch every text value is passed through
                            ' Funciones.sqlEscape before it is stored; the issuer address comes
                            ' from DomicilioFiscal rather than Domicilio.
                            dr("Referencia") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.referencia)
                            dr("RFC") = Funciones.sqlEscape(Comprobante.Emisor.rfc)
                            dr("RazonSocial") = Funciones.sqlEscape(Comprobante.Emisor.nombre)
                            dr("NombreComercial") = Funciones.sqlEscape(Comprobante.Emisor.nombre)
                            dr("Calle") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.calle)
                            dr("NoExterior") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.noExterior)
                            dr("NoInterior") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.noInterior)
                            dr("Colonia") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.colonia)
                            dr("Localidad") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.localidad)
                            dr("Municipio") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.municipio)
                            dr("Estado") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.estado)
                            dr("Pais") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.pais)
                            dr("CodigoPostal") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.codigoPostal)
                            bk.HeaderTable.Rows.Add(dr)
                            Return bk
                        Else
                            Return Nothing
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                ElseIf InStr(1, xmlText, "version=""3.3") Or InStr(1, xmlText, "Version=""3.3") Then '3.3
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(XmlPath)
                            Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL With {.ConnectionString = Me.ConnectionString}
                            Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo With {.RFC = Comprobante.Emisor.Rfc})
                            If Not ifExist Is Nothing AndAlso ifExist.Count >= 1 Then
                                Return Nothing ' El elemento ya existe
                            End If
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eSupplier", "1 > 2", Nothing, Me.ConnectionString)
                            Dim dr As DataRow = bk.HeaderTable.NewRow
                            ' In this 3.3 branch the values are stored as read, without
                            ' Funciones.sqlEscape.
                            dr("Referencia") = ""
                            dr("RFC") = Comprobante.Emisor.Rfc
                            dr("RazonSocial") = Comprobante.Emisor.Nombre
                            dr("NombreComercial") = Comprobante.Emisor.Nombre
                            dr("Calle") = ""
                            dr("NoExterior") = ""
                            dr("NoInterior") = ""
                            dr("Colonia") = ""
                            dr("Localidad") = ""
                            dr("Municipio") = ""
                            dr("Estado") = ""
                            dr("Pais") = ""
                            dr("CodigoPostal") = ""
                            bk.HeaderTable.Rows.Add(dr)
                            Return bk
                        Else
                            Return Nothing
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Transaction variant of GetSupplierFromXML; the RFC lookup and the dataset both
            ''' receive the transaction, so suppliers written earlier in the same transaction are
            ''' detected.
            ''' </summary>
            Public Function GetSupplierFromXML(XmlPath As String, Transaction As CLS_SqlCommandWithTransaction) As eBook.BusinessLayer.CLS_BookDataset
                Dim entity As New EntityObjects.CLS_ComprobanteInfo
                Dim _ioBal As New CLS_IoXMLBAL
                entity.CFDXML = _ioBal.ReadTextFile(XmlPath, Nothing)
                Dim xmlText As String = entity.CFDXML

                If InStr(1, xmlText, "version=""3.2") Or InStr(1, xmlText, "Version=""3.2") Then '3.2
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(XmlPath)
                            ' Created without a connection string; FindBy works through the
                            ' transaction passed alongside the search object.
                            Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL
                            Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo With {.RFC = Comprobante.Emisor.rfc}, Transaction)
                            If Not ifExist Is Nothing AndAlso ifExist.Count >= 1 Then
                                Return Nothing ' El elemento ya existe
                            End If
                            ' This overload passes the transaction as the dataset's third
                            ' argument, where the non-transaction overload passes Nothing and the
                            ' connection string.
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eSupplier", "1 > 2", Transaction)
                            Dim dr As DataRow = bk.HeaderTable.NewRow
                            dr("Referencia") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.referencia)
                            dr("RFC") = Funciones.sqlEscape(Comprobante.Emisor.rfc)
                            dr("RazonSocial") = Funciones.sqlEscape(Comprobante.Emisor.nombre)
                            dr("NombreComercial") = Funciones.sqlEscape(Comprobante.Emisor.nombre)
                            dr("Calle") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.calle)
                            dr("NoExterior") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.noExterior)
                            dr("NoInterior") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.noInterior)
                            dr("Colonia") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.colonia)
                            dr("Localidad") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.localidad)
                            dr("Municipio") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.municipio)
                            dr("Estado") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.estado)
                            dr("Pais") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.pais)
                            dr("CodigoPostal") = Funciones.sqlEscape(Comprobante.Emisor.DomicilioFiscal.codigoPostal)
                            bk.HeaderTable.Rows.Add(dr)
                            Return bk
                        Else
                            Return Nothing
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                ElseIf InStr(1, xmlText, "version=""3.3") Or InStr(1, xmlText, "Version=""3.3") Then '3.3
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(XmlPath)
                            Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL
                            Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo With {.RFC = Comprobante.Emisor.Rfc}, Transaction)
                            If Not ifExist Is Nothing AndAlso ifExist.Count >= 1 Then
                                Return Nothing ' El elemento ya existe
                            End If
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eSupplier", "1 > 2", Transaction)
                            Dim dr As DataRow = bk.HeaderTable.NewRow
                            dr("Referencia") = ""
                            dr("RFC") = Comprobante.Emisor.Rfc
                            dr("RazonSocial") = Comprobante.Emisor.Nombre
                            dr("NombreComercial") = Comprobante.Emisor.Nombre
                            dr("Calle") = ""
                            dr("NoExterior") = ""
                            dr("NoInterior") = ""
                            dr("Colonia") = ""
                            dr("Localidad") = ""
                            dr("Municipio") = ""
                            dr("Estado") = ""
                            dr("Pais") = ""
                            dr("CodigoPostal") = ""
                            bk.HeaderTable.Rows.Add(dr)
                            Return bk
                        Else
                            Return Nothing
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Writes the issuer as a new supplier when GetSupplierFromXML returns a row; an
            ''' existing RFC or an unrecognised version leaves the book untouched.
            ''' </summary>
            Public Shadows Function SaveSupplier(ByVal XmlPath As String) As Integer
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetSupplierFromXML(XmlPath)
                If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                    bkData.Update()
                End If
            End Function

            ''' <summary>
            ''' Existence check and insert both run on the caller's transaction; committing or
            ''' rolling back stays with the caller.
            ''' </summary>
            Public Shadows Function SaveSupplier(ByVal XmlPath As String, Transaction As CLS_SqlCommandWithTransaction) As Integer
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetSupplierFromXML(XmlPath, Transaction)
                If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                    bkData.Update(Transaction)
                End If
            End Function

            ''' <summary>
            ''' Collects the supplier into a caller-held dataset: appended when the dataset already
            ''' has rows and the RFC is not among them, otherwise the reference is replaced by the
            ''' built dataset or by Nothing.
            ''' </summary>
            Public Shadows Function SaveSupplier(ByVal XmlPath As String, ByRef BookDataSet As eBook.BusinessLayer.CLS_BookDataset) As Integer
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetSupplierFromXML(XmlPath)
                If Not BookDataSet Is Nothing AndAlso Not BookDataSet.HeaderTable Is Nothing AndAlso BookDataSet.HeaderTable.Rows.Count > 0 Then
                    If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                        Dim dr = BookDataSet.HeaderTable.NewRow
                        For Each c As DataColumn In bkData.HeaderTable.Columns
                            dr(c.ColumnName) = bkData.HeaderTable.Rows(0)(c.ColumnName)
                        Next

                        ' Rows in the collected dataset are unique by RFC, so several invoices
                        ' from the same issuer add one row.
                        Dim exist As DataRow() = BookDataSet.HeaderTable.Select("RFC = '" + dr("RFC") + "'")
                        If exist Is Nothing OrElse exist.Count < 1 Then
                            BookDataSet.HeaderTable.Rows.Add(dr)
                        End If
                    End If
                Else
                    BookDataSet = bkData
                End If
                Return True
            End Function

        End Class
#End Region
#Region "eTrabajador"
        ''' <summary>
        ''' Worker helper; it builds rows for the eEmployee book from payroll receipts, using the
        ''' receipt's payroll complement for the employment details.
        ''' </summary>
        Public Class eTrabajador
            Inherits eBook.BusinessLayer.DefaultBooks.Client

            Public Const eTrabajador_Zalrevik As String = "eTrabajador_Zalrevik_View"
            Public Const SubsetCode As String = "eTrabajador_Zalrevik_Subset"

            Public Function GetOrCreateeTrabajador_ZalrevikView() As Integer
                Dim v As New eBook.BusinessLayer.CLS_View With {.ConnectionString = Me.ConnectionString}
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                ' The worker view is built over the eEmployee book; its visible name field is
                ' Nombre rather than RazonSocial.
                Dim info As eBook.EntityObjects.CLS_BookInfo = cBalBook.GetBook("eEmployee")
                Dim t1 As New eBook.BusinessLayer.CLS_Template(info.TemplateId)
                Dim t As New eBook.BusinessLayer.CLS_Template(eTrabajador_Zalrevik)
                CType(v, eBook.BusinessLayer.CLS_Template).Description = eTrabajador_Zalrevik
                CType(v, eBook.BusinessLayer.CLS_Template).Fields = t1.Fields
                CType(v, eBook.BusinessLayer.CLS_Template).BookId = info.Id
                CType(v, eBook.BusinessLayer.CLS_Template).ParentTemplate = t1.Id
                If Not t Is Nothing AndAlso t.Id > 0 Then
                    CType(v, eBook.BusinessLayer.CLS_Template).Id = t.Id
                End If
                ' Same six-slot layout as the client view, with Nombre in the second slot at Y 25
                ' and width 112.
                Dim fieldNames As String() = {"RFC", "Nombre", "CveCtaContable", "DescCtaContable", "Departamento", "DescDepartamento"}
                For Each f As eBook.BusinessLayer.CLS_Template_Fields In CType(v, eBook.BusinessLayer.CLS_Template).Fields
                    If fieldNames.Contains(f.FieldName) Then
                        Select Case f.FieldName
                            Case "RFC"
                                f.Coord_Y = 5
                                f.TabIndex = 1
                                f.Hide = False
                            Case "Nombre"
                                f.Coord_Y = 25
                                f.TabIndex = 2
                                f.Hide = False
                                f.Width = 112
                            Case "CveCtaContable"
                                f.Coord_Y = 45
                                f.TabIndex = 3
                                f.Hide = False
                            Case "DescCtaContable"
                                f.Coord_Y = 65
                                f.TabIndex = 4
                                f.Hide = False
                            Case "Departamento"
                                f.Coord_Y = 85
                                f.TabIndex = 5
                                f.Hide = False
                            Case "DescDepartamento"
                                f.Coord_Y = 105
                                f.TabIndex = 6
                                f.Hide = False
                        End Select
                        f.Coord_X = 5
                        ' RFC and Nombre come from the receipt and are made read-only.
                        If f.FieldName = "RFC" Or f.FieldName = "Nombre" Then
                            f.Read_Only = True
                        End If
                    Else
                        f.Hide = True
                    End If
                Next
                CType(v, eBook.BusinessLayer.CLS_Template).Id = CType(v, eBook.BusinessLayer.CLS_Template).Save()
                Return CType(v, eBook.BusinessLayer.CLS_Template).Id
            End Function

            ''' <summary>
            ''' Returns or creates the worker subset, titled Trabajador and tied to the eEmployee
            ''' book; Nothing when that book has no positive Id.
            ''' </summary>
            Public Function GetOrCreateDefaultSubset() As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
                Dim subsetBal As New eBook.BusinessLayer.InternalBooks.CLS_SubSet With {.ConnectionString = Me.ConnectionString}
                Dim info = subsetBal.GetSubSetConfiguration(SubsetCode)
                If Not info Is Nothing Then
                    Return info
                End If
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                Dim bId As Integer = cBalBook.GetId("eEmployee")
                If bId > 0 Then
                    info = New eBook.EntityObjects.InternalBooks.CLS_SubsetInfo With {
                        .AllowEdit = True, .AllowDelete = True,
                        .Code = SubsetCode, .DisplayEmailButton = True,
                        .DisplayExcelButton = True, .DisplayPreviewButton = True,
                        .SourceId = Me.GetOrCreateeTrabajador_ZalrevikView,
                        .AllowEditOnGrid = True, .SourceType = eBook.EntityObjects.InternalBooks.CLS_SubsetInfo.eSubSetSourceType.Book,
                        .Title = "Trabajador"
                    }
                    info.Id = subsetBal.Save(info)
                    Return info
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Builds a one-row eTrabajador dataset from the receipt's receiver, returning Nothing
            ''' when an entry with that receiver RFC is found through Trabajador.FindBy, the path is
            ''' empty or neither version marker is present. SaveTrabajador reads through
            ''' GetEmployeeFromXML instead.
            ''' </summary>
            Public Function GetTrabajadorFromXML(XmlPath As String) As eBook.BusinessLayer.CLS_BookDataset
                Dim entity As New EntityObjects.CLS_ComprobanteInfo
                Dim _ioBal As New CLS_IoXMLBAL
                entity.CFDXML = _ioBal.ReadTextFile(XmlPath, Nothing)
                Dim xmlText As String = entity.CFDXML

                If InStr(1, xmlText, "version=""3.2") Or InStr(1, xmlText, "Version=""3.2") Then '3.2
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(XmlPath)
                            Dim NominaXML As New eBook.BusinessLayer.DefaultBooks.Trabajador With {.ConnectionString = Me.ConnectionString}
                            Dim InBook As List(Of eBook.EntityObjects.DefaultBooks.CLS_ClientInfo) = NominaXML.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {.RFC = Comprobante.Receptor.rfc})
                            If Not InBook Is Nothing AndAlso InBook.Count >= 1 Then
                                Return Nothing ' El elemento ya existe
                            End If
                            ' The dataset is opened on the eTrabajador book, while the view and
                            ' subset of this class refer to eEmployee.
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eTrabajador", "1 > 2", Nothing, Me.ConnectionString)
                            Dim dr As DataRow = bk.HeaderTable.NewRow
                            dr("Referencia") = Comprobante.Receptor.Domicilio.referencia
                            dr("RFC") = Comprobante.Receptor.rfc
                            dr("RazonSocial") = Comprobante.Receptor.nombre
                            dr("NombreComercial") = Comprobante.Receptor.nombre
                            dr("Calle") = Comprobante.Receptor.Domicilio.calle
                            dr("NoExterior") = Comprobante.Receptor.Domicilio.noExterior
                            dr("NoInterior") = Comprobante.Receptor.Domicilio.noInterior
                            dr("Colonia") = Comprobante.Receptor.Domicilio.colonia
                            dr("Localidad") = Comprobante.Receptor.Domicilio.localidad
                            dr("Municipio") = Comprobante.Receptor.Domicilio.municipio
                            dr("Estado") = Comprobante.Receptor.Domicilio.estado
                            dr("Pais") = Comprobante.Receptor.Domicilio.pais
                            dr("CodigoPostal") = Comprobante.Receptor.Domicilio.codigoPostal
                            bk.HeaderTable.Rows.Add(dr)
                            Return bk
                        Else
                            Return Nothing
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                ElseIf InStr(1, xmlText, "version=""3.3") Or InStr(1, xmlText, "Version=""3.3") Then '3.3
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(XmlPath)
                            Dim NominaXML As New eBook.BusinessLayer.DefaultBooks.Trabajador With {.ConnectionString = Me.ConnectionString}
                            Dim InBook As List(Of eBook.EntityObjects.DefaultBooks.CLS_ClientInfo) = NominaXML.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {.RFC = Comprobante.Receptor.Rfc})
                            If Not InBook Is Nothing AndAlso InBook.Count >= 1 Then
                                Return Nothing ' El elemento ya existe
                            End If
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eTrabajador", "1 > 2", Nothing, Me.ConnectionString)
                            Dim dr As DataRow = bk.HeaderTable.NewRow
                            dr("Referencia") = ""
                            dr("RFC") = Comprobante.Receptor.Rfc
                            dr("RazonSocial") = Comprobante.Receptor.Nombre
                            dr("NombreComercial") = Comprobante.Receptor.Nombre
                            dr("Calle") = ""
                            dr("NoExterior") = ""
                            dr("NoInterior") = ""
                            dr("Colonia") = ""
                            dr("Localidad") = ""
                            dr("Municipio") = ""
                            dr("Estado") = ""
                            ' For 3.3 receipts Pais takes the receiver's ResidenciaFiscal; the
                            ' other address columns are empty text.
                            dr("Pais") = Comprobante.Receptor.ResidenciaFiscal
                            dr("CodigoPostal") = ""
                            bk.HeaderTable.Rows.Add(dr)
                            Return bk
                        Else
                            Return Nothing
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Builds a one-row eEmployee dataset from a payroll receipt: worker and employer
            ''' identity from the invoice, employment details from the payroll complement, then a
            ''' check by employee number decides whether to add it, add it under a zero-prefixed
            ''' number, or return Nothing.
            ''' </summary>
            Public Function GetEmployeeFromXML(XmlPath As String) As eBook.BusinessLayer.CLS_BookDataset
                Dim entity As New EntityObjects.CLS_ComprobanteInfo
                Dim _ioBal As New CLS_IoXMLBAL
                entity.CFDXML = _ioBal.ReadTextFile(XmlPath, Nothing)
                Dim xmlText As String = entity.CFDXML
                Try
                    Dim rfcTrabajador As String = String.Empty
                    Dim nombreTrabajador As String = String.Empty
                    Dim rfcCliente As String = String.Empty
                    Dim nombreClient As String = String.Empty
                    Dim metodoPago As String = String.Empty
                    ' Declared without a type so the same variable can hold a 3.2 or a 3.3
                    ' Comprobante; later member access on it is resolved at run time.
                    Dim Comprobante
                    ' The receiver is the worker and the issuer the employer; each value is kept
                    ' only when not empty, so a missing one leaves the variable as empty text.
                    If InStr(1, xmlText, "version=""3.2") Or InStr(1, xmlText, "Version=""3.2") Then '3.2
                        Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(XmlPath)
                        If Not String.IsNullOrEmpty(Comprobante.Receptor.rfc) Then rfcTrabajador = Comprobante.Receptor.rfc
                        If Not String.IsNullOrEmpty(Comprobante.Receptor.nombre) Then nombreTrabajador = Comprobante.Receptor.nombre
                        If Not String.IsNullOrEmpty(Comprobante.Emisor.rfc) Then rfcCliente = Comprobante.Emisor.rfc
                        If Not String.IsNullOrEmpty(Comprobante.Emisor.nombre) Then nombreClient = Comprobante.Emisor.nombre
                        If Not String.IsNullOrEmpty(Comprobante.metodoDePago) Then metodoPago = Comprobante.metodoDePago
                    End If
                    ' This test is a separate If, not ElseIf, so text carrying both markers ends
                    ' with the 3.3 values. If neither marker is present Comprobante stays Nothing
                    ' and the complement access below fails, which surfaces as an Exception with
                    ' that message.
                    If InStr(1, xmlText, "version=""3.3") Or InStr(1, xmlText, "Version=""3.3") Then '3.3
                        Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(XmlPath)
                        If Not String.IsNullOrEmpty(Comprobante.Receptor.Rfc) Then rfcTrabajador = Comprobante.Receptor.Rfc
                        If Not String.IsNullOrEmpty(Comprobante.Receptor.Nombre) Then nombreTrabajador = Comprobante.Receptor.Nombre
                        If Not String.IsNullOrEmpty(Comprobante.Emisor.Rfc) Then rfcCliente = Comprobante.Emisor.Rfc
                        If Not String.IsNullOrEmpty(Comprobante.Emisor.Nombre) Then nombreClient = Comprobante.Emisor.Nombre
                        If Not String.IsNullOrEmpty(Comprobante.MetodoPago) Then metodoPago = Comprobante.MetodoPago
                    End If
                    ' Employee helper used only for the employee-number lookups at the end.
                    Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_EmployeeBAL With {.ConnectionString = Me.ConnectionString}
                    ' Opened with the never-true condition 1 > 2 for its empty HeaderTable, which
                    ' supplies the new employee row.
                    Dim NominaInBook As New eBook.BusinessLayer.CLS_BookDataset("eEmployee", "1 > 2", Nothing, Me.ConnectionString)
                    Dim rowEmployee As DataRow = NominaInBook.HeaderTable.NewRow


                    Dim complementoJM As New CLS_ReciboBAL
                    ' CLS_ReciboBAL.CreateReceptorNominaObject builds the payroll complement
                    ' object from the invoice's Complemento content; its Receptor supplies the
                    ' employment fields and its Emisor, if present, the employer registration.
                    Dim nomina12Entity As CFDLib.Entities.Complementos.Nomina12.NominaEntity = complementoJM.CreateReceptorNominaObject(Comprobante.Complemento.Any)
                    ' Every column here is assigned only when the source text is not empty, so
                    ' absent values keep the column default instead of being overwritten with
                    ' empty text.
                    If Not String.IsNullOrEmpty(rfcTrabajador) Then rowEmployee.Item("RFC") = rfcTrabajador
                    If Not String.IsNullOrEmpty(nombreTrabajador) Then rowEmployee.Item("Nombre") = nombreTrabajador
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.Curp) Then rowEmployee.Item("Curp") = nomina12Entity.Receptor.Curp
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.NumEmpleado) Then rowEmployee.Item("NumEmpleado") = nomina12Entity.Receptor.NumEmpleado
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.Departamento) Then rowEmployee.Item("Departamento") = nomina12Entity.Receptor.Departamento
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.Puesto) Then rowEmployee.Item("Puesto") = nomina12Entity.Receptor.Puesto
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.Antigüedad) Then rowEmployee.Item("Antiguedad") = nomina12Entity.Receptor.Antigüedad
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.NumSeguridadSocial) Then rowEmployee.Item("NumSeguridadSocial") = nomina12Entity.Receptor.NumSeguridadSocial
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.RiesgoPuesto) Then rowEmployee.Item("RiesgoPuesto") = nomina12Entity.Receptor.RiesgoPuesto
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.TipoRegimen) Then rowEmployee.Item("TipoRegimen") = nomina12Entity.Receptor.TipoRegimen
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.TipoJornada) Then rowEmployee.Item("TipoJornada") = nomina12Entity.Receptor.TipoJornada
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.TipoContrato) Then rowEmployee.Item("TipoContrato") = nomina12Entity.Receptor.TipoContrato
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.Sindicalizado) Then rowEmployee.Item("Sindicalizado") = nomina12Entity.Receptor.Sindicalizado
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.FechaInicioRelLaboral) Then
                        ' A start date whose year is 1 is the DateTime default that stands for no
                        ' date, so the column is left unset; any other date is stored.
                        If nomina12Entity.Receptor.FechaInicioRelLaboral.Year <> 1 Then
                            rowEmployee.Item("FechaInicioRelLaboral") = nomina12Entity.Receptor.FechaInicioRelLaboral
                        End If
                    End If
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.PeriodicidadPago) Then rowEmployee.Item("PeriodicidadPago") = nomina12Entity.Receptor.PeriodicidadPago
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.SalarioBaseCotApor) Then rowEmployee.Item("SalarioBaseCotApor") = nomina12Entity.Receptor.SalarioBaseCotApor
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.SalarioDiarioIntegrado) Then rowEmployee.Item("SalarioDiarioIntegrado") = nomina12Entity.Receptor.SalarioDiarioIntegrado
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.CuentaBancaria) Then rowEmployee.Item("CuentaBancaria") = nomina12Entity.Receptor.CuentaBancaria
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.Banco) Then rowEmployee.Item("Banco") = nomina12Entity.Receptor.Banco
                    If Not String.IsNullOrEmpty(nomina12Entity.Receptor.ClaveEntFed) Then rowEmployee.Item("ClaveEntFed") = nomina12Entity.Receptor.ClaveEntFed
                    ' The issuing company's RFC and name are kept on the employee row as
                    ' RFCEmpresa and RazonSocial.
                    If Not String.IsNullOrEmpty(rfcCliente) Then rowEmployee.Item("RFCEmpresa") = rfcCliente
                    If Not String.IsNullOrEmpty(nombreClient) Then rowEmployee.Item("RazonSocial") = nombreClient
                    If Not String.IsNullOrEmpty(metodoPago) Then rowEmployee.Item("MetodoDePago") = metodoPago
                    ' EstatusMigracionEspirit is set to 0 on every row this method builds.
                    rowEmployee.Item("EstatusMigracionEspirit") = 0
                    ' RegistroPatronal is read only when the complement has an Emisor part.
                    If Not nomina12Entity.Emisor Is Nothing Then
                        If Not String.IsNullOrEmpty(nomina12Entity.Emisor.RegistroPatronal) Then rowEmployee.Item("RegistroPatronal") = nomina12Entity.Emisor.RegistroPatronal
                    End If
                    ' Existing employee found by the receipt's employee number; this result
                    ' decides among the three outcomes below.
                    Dim emp As eBook.EntityObjects.DefaultBooks.CLS_EmployeeInfo = b1.GetEmployeeByNumEmpleado(nomina12Entity.Receptor.NumEmpleado)

                    If Not emp Is Nothing AndAlso emp.Id > 0 Then
                        ' Same number with a different RFC: a second worker shares the number, so
                        ' the new row is filed under the number with one leading zero unless that
                        ' prefixed number already belongs to this RFC. For example number 15 held
                        ' by RFC A and a receipt for RFC B gives 015.
                        If Not emp.RFC.Equals(rfcTrabajador) Then
                            ' If 015 with RFC B is already stored, that worker was imported before
                            ' under the prefixed number and nothing is returned.
                            Dim emp2 As eBook.EntityObjects.DefaultBooks.CLS_EmployeeInfo = b1.GetEmployeeByNumEmpleadoAndRFC(String.Format("0{0}", nomina12Entity.Receptor.NumEmpleado), rfcTrabajador)
                            If Not emp2 Is Nothing AndAlso emp2.Id > 0 Then
                                Return Nothing
                            End If
                            ' Only one leading zero is added; the prefixed number is built from
                            ' the stored employee's number, which matched the receipt's.
                            rowEmployee("NumEmpleado") = String.Format("0{0}", emp.NumEmpleado)
                        Else
                            ' Same number and same RFC means the employee is already stored, so
                            ' Nothing is returned and no row is added.
                            Return Nothing
                        End If
                    End If

                    ' Reached when no employee has this number or when the prefixed number is
                    ' used; the dataset holds exactly this one row.
                    NominaInBook.HeaderTable.Rows.Add(rowEmployee)
                    Return NominaInBook
                Catch ex As Exception
                    Throw New Exception(ex.Message)
                End Try

            End Function

            ''' <summary>
            ''' Inserts the worker built by GetEmployeeFromXML; when it returns Nothing or no rows,
            ''' nothing is written.
            ''' </summary>
            Public Function SaveTrabajador(ByVal XmlPath As String) As Integer
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetEmployeeFromXML(XmlPath)
                If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                    bkData.Update()
                End If
            End Function

            ''' <summary>
            ''' Collects the worker into a caller-held dataset, appending when that dataset has rows
            ''' and replacing the reference otherwise.
            ''' </summary>
            Public Function SaveTrabajador(ByVal XmlPath As String, ByRef BookDataSet As eBook.BusinessLayer.CLS_BookDataset) As Boolean
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetEmployeeFromXML(XmlPath)
                If Not BookDataSet Is Nothing AndAlso Not BookDataSet.HeaderTable Is Nothing AndAlso BookDataSet.HeaderTable.Rows.Count > 0 Then
                    If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                        Dim dr = BookDataSet.HeaderTable.NewRow
                        For Each c As DataColumn In bkData.HeaderTable.Columns
                            dr(c.ColumnName) = bkData.HeaderTable.Rows(0)(c.ColumnName)
                        Next

                        ' Collected workers are unique by NumEmpleado, after any zero prefix added
                        ' by GetEmployeeFromXML, so two receipts of the same employee give one
                        ' row.
                        Dim exist As DataRow() = BookDataSet.HeaderTable.Select("NumEmpleado = '" + dr("NumEmpleado") + "'")
                        If exist Is Nothing OrElse exist.Count < 1 Then
                            BookDataSet.HeaderTable.Rows.Add(dr)
                        End If
                    End If
                Else
                    BookDataSet = bkData
                End If
                Return True
            End Function

        End Class
#End Region
#Region "eProduct"
        ''' <summary>
        ''' Product book helper; products come from the concept lines of customer invoices, one row
        ''' per distinct identification code.
        ''' </summary>
        Public Class eProduct
            Inherits eBook.BusinessLayer.DefaultBooks.CLS_ProductBAL

            Public Const eProduct_Zalrevik As String = "eProduct_Zalrevik_View"
            Public Const SubsetCode As String = "eProduct_Zalrevik_Subset"

            Public Shadows Function GetOrCreateeProduct_ZalrevikView() As Integer
                Dim v As New eBook.BusinessLayer.CLS_View With {.ConnectionString = Me.ConnectionString}
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                ' The product view is built over the eProduct book's base template.
                Dim info As eBook.EntityObjects.CLS_BookInfo = cBalBook.GetBook("eProduct")
                Dim t1 As New eBook.BusinessLayer.CLS_Template(info.TemplateId)
                Dim t As New eBook.BusinessLayer.CLS_Template(eProduct_Zalrevik)
                CType(v, eBook.BusinessLayer.CLS_Template).Description = eProduct_Zalrevik
                CType(v, eBook.BusinessLayer.CLS_Template).Fields = t1.Fields
                CType(v, eBook.BusinessLayer.CLS_Template).BookId = info.Id
                CType(v, eBook.BusinessLayer.CLS_Template).ParentTemplate = t1.Id
                If Not t Is Nothing AndAlso t.Id > 0 Then
                    CType(v, eBook.BusinessLayer.CLS_Template).Id = t.Id
                End If
                ' Seven visible fields in list order; the steps of 20 put the seventh,
                ' DescDepartamento, at Y 125 with TabIndex 7.
                Dim fieldNames As String() = {"Clave", "RFCProveedor", "Descripcion", "CveCtaContable", "DescCtaContable", "Departamento", "DescDepartamento"}
                For Each f As eBook.BusinessLayer.CLS_Template_Fields In CType(v, eBook.BusinessLayer.CLS_Template).Fields
                    If fieldNames.Contains(f.FieldName) Then
                        Select Case f.FieldName
                            Case "Clave"
                                f.Coord_Y = 5
                                f.TabIndex = 1
                                f.Hide = False
                            Case "RFCProveedor"
                                f.Coord_Y = 25
                                f.TabIndex = 2
                                f.Hide = False
                            Case "Descripcion"
                                f.Coord_Y = 45
                                f.TabIndex = 3
                                f.Hide = False
                                f.Width = 112
                            Case "CveCtaContable"
                                f.Coord_Y = 65
                                f.TabIndex = 4
                                f.Hide = False
                            Case "DescCtaContable"
                                f.Coord_Y = 85
                                f.TabIndex = 5
                                f.Hide = False
                            Case "Departamento"
                                f.Coord_Y = 105
                                f.TabIndex = 6
                                f.Hide = False
                            Case "DescDepartamento"
                                f.Coord_Y = 125
                                f.TabIndex = 7
                                f.Hide = False
                        End Select
                        f.Coord_X = 5
                        ' Clave and Descripcion come from the invoice and are read-only;
                        ' Descripcion is also the field given width 112.
                        If (f.FieldName = "Clave") OrElse (f.FieldName = "Descripcion") Then
                            f.Read_Only = True
                        End If
                    Else
                        f.Hide = True
                    End If
                Next
                CType(v, eBook.BusinessLayer.CLS_Template).Id = CType(v, eBook.BusinessLayer.CLS_Template).Save()
                Return CType(v, eBook.BusinessLayer.CLS_Template).Id
            End Function

            ''' <summary>
            ''' Returns or creates the product subset titled Productos; Nothing when the eProduct
            ''' book has no positive Id.
            ''' </summary>
            Public Function GetOrCreateDefaultSubset() As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
                Dim subsetBal As New eBook.BusinessLayer.InternalBooks.CLS_SubSet With {.ConnectionString = Me.ConnectionString}
                Dim info = subsetBal.GetSubSetConfiguration(SubsetCode)
                If Not info Is Nothing Then
                    Return info
                End If
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                Dim bId As Integer = cBalBook.GetId("eProduct")
                If bId > 0 Then
                    info = New eBook.EntityObjects.InternalBooks.CLS_SubsetInfo With {
                        .AllowEdit = True, .AllowDelete = True,
                        .Code = SubsetCode, .DisplayEmailButton = True,
                        .DisplayExcelButton = True, .DisplayPreviewButton = True,
                        .SourceId = Me.GetOrCreateeProduct_ZalrevikView,
                        .AllowEditOnGrid = True, .SourceType = eBook.EntityObjects.InternalBooks.CLS_SubsetInfo.eSubSetSourceType.Book,
                        .Title = "Productos"
                    }
                    info.Id = subsetBal.Save(info)
                    Return info
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Builds an eProduct dataset holding one row per concept code not yet in the product
            ''' book and not repeated in the same file. An empty code becomes Sin clasificar, so
            ''' concepts without identification share a single product row.
            ''' </summary>
            Public Function GetProductFromXML(XmlPath As String) As eBook.BusinessLayer.CLS_BookDataset
                Dim entity As New EntityObjects.CLS_ComprobanteInfo
                Dim _ioBal As New CLS_IoXMLBAL
                entity.CFDXML = _ioBal.ReadTextFile(XmlPath, Nothing)
                Dim xmlText As String = entity.CFDXML

                If InStr(1, xmlText, "version=""3.2") Or InStr(1, xmlText, "Version=""3.2") Then '3.2
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(XmlPath)
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eProduct", "1 > 2", Nothing, Me.ConnectionString)
                            ' Distinct codes are collected first so that a single FindByCodes call
                            ' checks them all against the book, instead of one query per concept.
                            Dim ids As New List(Of String)
                            For Each Concepto As EntityObjects.cfdv3_2.ComprobanteConcepto In Comprobante.Conceptos
                                Dim escId As String = Funciones.sqlEscape(Concepto.noIdentificacion)
                                ' For example codes A1, empty and A1 give the list A1 and Sin
                                ' clasificar.
                                Dim idp As String = If(String.IsNullOrEmpty(escId), "Sin clasificar", escId)
                                If Not ids.Contains(idp) Then ids.Add(idp)
                            Next
                            Dim p As New eBook.BusinessLayer.DefaultBooks.CLS_ProductBAL With {.ConnectionString = Me.ConnectionString}
                            ' FindByCodes is expected to return a list, possibly empty, because
                            ' Exists is called on the result without a Nothing check.
                            Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = p.FindByCodes(ids)
                            For Each Concepto As EntityObjects.cfdv3_2.ComprobanteConcepto In Comprobante.Conceptos
                                ' The concept's code is replaced by its escaped form so the code
                                ' compared and stored below is the same text that went into the
                                ' ids list.
                                Concepto.noIdentificacion = Funciones.sqlEscape(Concepto.noIdentificacion)
                                Dim code = If(String.IsNullOrEmpty(Concepto.noIdentificacion), "Sin clasificar", Concepto.noIdentificacion)
                                ' Stored codes are compared upper-cased, so a stored A1 also
                                ' causes a1 in the file to be skipped.
                                If ifExist.Exists(Function(x) x.Code.ToUpper = code.ToUpper()) Then
                                    Continue For
                                End If
                                ' Guards against two concepts of the same file producing two rows
                                ' with one Clave.
                                Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & code & "'")
                                If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                    Continue For
                                End If
                                ' Medida, Descripcion and ValorUnitario are taken from the first
                                ' concept that introduces a code; later concepts with that code
                                ' are skipped.
                                Dim dr As DataRow = bk.HeaderTable.NewRow
                                dr("Clave") = code
                                dr("Medida") = Concepto.unidad
                                dr("Descripcion") = Concepto.descripcion
                                dr("ValorUnitario") = Concepto.valorUnitario
                                bk.HeaderTable.Rows.Add(dr)
                            Next
                            ' Returned even when every concept was skipped; the save methods check
                            ' the row count before writing.
                            Return bk
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                ElseIf InStr(1, xmlText, "version=""3.3") Or InStr(1, xmlText, "Version=""3.3") Then '3.3
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(XmlPath)
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eProduct", "1 > 2", Nothing, Me.ConnectionString)
                            Dim ids As New List(Of String)
                            For Each Concepto As EntityObjects.cfdv3_3.ComprobanteConcepto In Comprobante.Conceptos
                                Dim escId As String = Funciones.sqlEscape(Concepto.NoIdentificacion)
                                Dim idp As String = If(String.IsNullOrEmpty(escId), "Sin clasificar", escId)
                                If Not ids.Contains(idp) Then ids.Add(idp)
                            Next
                            Dim p As New eBook.BusinessLayer.DefaultBooks.CLS_ProductBAL With {.ConnectionString = Me.ConnectionString}
                            Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = p.FindByCodes(ids)
                            For Each Concepto As EntityObjects.cfdv3_3.ComprobanteConcepto In Comprobante.Conceptos
                                Concepto.NoIdentificacion = Funciones.sqlEscape(Concepto.NoIdentificacion)
                                Dim code = If(String.IsNullOrEmpty(Concepto.NoIdentificacion), "Sin clasificar", Concepto.NoIdentificacion)
                                If ifExist.Exists(Function(x) x.Code.ToUpper = code.ToUpper()) Then
                                    Continue For
                                End If
                                Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & code & "'")
                                If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                    Continue For
                                End If
                                ' In 3.3 files a concept with ClaveProdServ 01010101 is never
                                ' added; this test comes after the two existence checks.
                                If Concepto.ClaveProdServ = "01010101" Then Continue For
                                Dim dr As DataRow = bk.HeaderTable.NewRow
                                dr("Clave") = code
                                dr("Medida") = Concepto.Unidad
                                dr("Descripcion") = Concepto.Descripcion
                                dr("ValorUnitario") = Concepto.ValorUnitario
                                bk.HeaderTable.Rows.Add(dr)
                            Next
                            Return bk
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                End If
                ' Also reached when XmlPath is empty, since neither branch has an Else that
                ' returns.
                Return Nothing
            End Function

            ''' <summary>
            ''' Transaction variant of GetProductFromXML: each concept is looked up on its own with
            ''' FindBy on the transaction, so products inserted earlier in that transaction are
            ''' seen. Matching is left to FindBy, and the 3.3 branch has no ClaveProdServ filter.
            ''' </summary>
            Public Function GetProductFromXML(XmlPath As String, Transaction As CLS_SqlCommandWithTransaction) As eBook.BusinessLayer.CLS_BookDataset
                Dim entity As New EntityObjects.CLS_ComprobanteInfo
                Dim _ioBal As New CLS_IoXMLBAL
                entity.CFDXML = _ioBal.ReadTextFile(XmlPath, Nothing)
                Dim xmlText As String = entity.CFDXML

                If InStr(1, xmlText, "version=""3.2") Or InStr(1, xmlText, "Version=""3.2") Then '3.2
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(XmlPath)
                            ' Built with only the book name and the never-true condition, without
                            ' connection string or transaction.
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eProduct", "1 > 2")
                            Dim ups As String = String.Empty
                            For Each Concepto As EntityObjects.cfdv3_2.ComprobanteConcepto In Comprobante.Conceptos
                                Concepto.noIdentificacion = Funciones.sqlEscape(Concepto.noIdentificacion)
                                ups = Concepto.noIdentificacion
                                If String.IsNullOrEmpty(Concepto.noIdentificacion) Then
                                    ups = "Sin clasificar"
                                End If
                                Dim p As New eBook.BusinessLayer.DefaultBooks.CLS_ProductBAL
                                ' One FindBy per concept line, so a file with many lines issues
                                ' that many lookups inside the transaction.
                                Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = p.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = ups}, Transaction)
                                If Not ifExist Is Nothing AndAlso ifExist.Count > 0 Then
                                    Continue For
                                End If
                                ' Prevents a second row for a code already added from an earlier
                                ' line of the same file.
                                Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & ups & "'")
                                If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                    Continue For
                                End If
                                Dim dr As DataRow = bk.HeaderTable.NewRow
                                dr("Clave") = ups
                                dr("Medida") = Concepto.unidad
                                dr("Descripcion") = Concepto.descripcion
                                dr("ValorUnitario") = Concepto.valorUnitario
                                bk.HeaderTable.Rows.Add(dr)
                            Next
                            Return bk
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                ElseIf InStr(1, xmlText, "version=""3.3") Or InStr(1, xmlText, "Version=""3.3") Then '3.3
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(XmlPath)
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eProduct", "1 > 2")
                            Dim ups As String = String.Empty
                            For Each Concepto As EntityObjects.cfdv3_3.ComprobanteConcepto In Comprobante.Conceptos
                                Concepto.NoIdentificacion = Funciones.sqlEscape(Concepto.NoIdentificacion)
                                ups = Concepto.NoIdentificacion
                                If String.IsNullOrEmpty(Concepto.NoIdentificacion) Then
                                    ups = "Sin clasificar"
                                End If
                                Dim p As New eBook.BusinessLayer.DefaultBooks.CLS_ProductBAL
                                Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = p.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = ups}, Transaction)
                                If Not ifExist Is Nothing AndAlso ifExist.Count > 0 Then
                                    Continue For
                                End If
                                Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & ups & "'")
                                If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                    Continue For
                                End If
                                Dim dr As DataRow = bk.HeaderTable.NewRow
                                dr("Clave") = ups
                                dr("Medida") = Concepto.Unidad
                                dr("Descripcion") = Concepto.Descripcion
                                dr("ValorUnitario") = Concepto.ValorUnitario
                                bk.HeaderTable.Rows.Add(dr)
                            Next
                            Return bk
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Inserts the new products from the file through Update when at least one concept
            ''' produced a row.
            ''' </summary>
            Public Shadows Function SaveProduct(ByVal XmlPath As String) As Integer
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetProductFromXML(XmlPath)
                If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                    bkData.Update()
                End If
            End Function

            ''' <summary>
            ''' Product lookups and the insert run on the caller's transaction.
            ''' </summary>
            Public Shadows Function SaveProduct(ByVal XmlPath As String, Transaction As CLS_SqlCommandWithTransaction) As Integer
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetProductFromXML(XmlPath, Transaction)
                If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                    bkData.Update(Transaction)
                End If
            End Function

            ''' <summary>
            ''' Merges every built product row into the caller's dataset, skipping codes it already
            ''' holds; an empty or Nothing caller dataset is replaced by the built one.
            ''' </summary>
            Public Shadows Function SaveProduct(ByVal XmlPath As String, ByRef BookDataSet As eBook.BusinessLayer.CLS_BookDataset) As Boolean
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetProductFromXML(XmlPath)
                If Not BookDataSet Is Nothing AndAlso Not BookDataSet.HeaderTable Is Nothing AndAlso BookDataSet.HeaderTable.Rows.Count > 0 Then
                    If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                        ' Unlike the client and worker merges, every row is copied, since one
                        ' invoice can introduce many products.
                        For Each srcRow As DataRow In bkData.HeaderTable.Rows
                            Dim dr = BookDataSet.HeaderTable.NewRow
                            For Each c As DataColumn In bkData.HeaderTable.Columns
                                dr(c.ColumnName) = srcRow(c.ColumnName)
                            Next

                            ' Collected products are unique by Clave across all files merged into
                            ' this dataset.
                            Dim exist As DataRow() = BookDataSet.HeaderTable.Select("Clave = '" + dr("Clave") + "'")
                            If exist Is Nothing OrElse exist.Count < 1 Then
                                BookDataSet.HeaderTable.Rows.Add(dr)
                            End If
                        Next
                    End If
                Else
                    BookDataSet = bkData
                End If
                Return True
            End Function

        End Class
#End Region
#Region "eProductSupplier"
        ''' <summary>
        ''' Supplier product helper; products come from concepts of supplier invoices and are keyed
        ''' by code together with the issuer's RFC.
        ''' </summary>
        Public Class eProductSupplier
            Inherits eBook.BusinessLayer.DefaultBooks.CLS_ProductSupplier

            Public Const eProductSupplier_Zalrevik As String = "eProductSupplier_Zalrevik_View"
            Public Const SubsetCode As String = "eProductSupplier_Zalrevik_Subset"

            Public Shadows Function GetOrCreateeProductSupplier_ZalrevikView() As Integer
                Dim v As New eBook.BusinessLayer.CLS_View With {.ConnectionString = Me.ConnectionString}
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                Dim info As eBook.EntityObjects.CLS_BookInfo = cBalBook.GetBook("eProductSupplier")
                Dim t1 As New eBook.BusinessLayer.CLS_Template(info.TemplateId)
                Dim t As New eBook.BusinessLayer.CLS_Template(eProductSupplier_Zalrevik)
                CType(v, eBook.BusinessLayer.CLS_Template).Description = eProductSupplier_Zalrevik
                CType(v, eBook.BusinessLayer.CLS_Template).Fields = t1.Fields
                CType(v, eBook.BusinessLayer.CLS_Template).BookId = info.Id
                CType(v, eBook.BusinessLayer.CLS_Template).ParentTemplate = t1.Id
                If Not t Is Nothing AndAlso t.Id > 0 Then
                    CType(v, eBook.BusinessLayer.CLS_Template).Id = t.Id
                End If
                ' Eight visible fields in list order, from Clave at Y 5 to DescDepartamento at Y
                ' 145 with TabIndex 8.
                Dim fieldNames As String() = {"Clave", "RFCProveedor", "RazonSocialProveedor", "Descripcion", "CveCtaContable", "DescCtaContable", "Departamento", "DescDepartamento"}
                For Each f As eBook.BusinessLayer.CLS_Template_Fields In CType(v, eBook.BusinessLayer.CLS_Template).Fields
                    If fieldNames.Contains(f.FieldName) Then
                        Select Case f.FieldName
                            Case "Clave"
                                f.Coord_Y = 5
                                f.TabIndex = 1
                                f.Hide = False
                            Case "RFCProveedor"
                                f.Coord_Y = 25
                                f.TabIndex = 2
                                ' The two supplier columns get readable captions in addition to
                                ' their slots.
                                f.Description = "RFC Proveedor"
                                f.Hide = False
                            Case "RazonSocialProveedor"
                                f.Coord_Y = 45
                                f.TabIndex = 3
                                f.Description = "Razon Social Proveedor"
                                f.Hide = False
                            Case "Descripcion"
                                f.Coord_Y = 65
                                f.TabIndex = 4
                                f.Hide = False
                            Case "CveCtaContable"
                                f.Coord_Y = 85
                                f.TabIndex = 5
                                f.Hide = False
                            Case "DescCtaContable"
                                f.Coord_Y = 105
                                f.TabIndex = 6
                                f.Hide = False
                            Case "Departamento"
                                f.Coord_Y = 125
                                f.TabIndex = 7
                                f.Hide = False
                            Case "DescDepartamento"
                                f.Coord_Y = 145
                                f.TabIndex = 8
                                f.Hide = False
                        End Select
                        f.Coord_X = 5
                        ' Code, description and both supplier columns come from the invoice and
                        ' are read-only; the accounting and department fields stay editable.
                        If (f.FieldName = "Clave") Or (f.FieldName = "Descripcion") _
                            Or (f.FieldName = "RFCProveedor") _
                            Or (f.FieldName = "RazonSocialProveedor") _
                            Then
                            f.Read_Only = True
                        End If
                    Else
                        f.Hide = True
                    End If
                Next
                CType(v, eBook.BusinessLayer.CLS_Template).Id = CType(v, eBook.BusinessLayer.CLS_Template).Save()
                Return CType(v, eBook.BusinessLayer.CLS_Template).Id
            End Function

            Public Function GetOrCreateDefaultSubset() As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
                Dim subsetBal As New eBook.BusinessLayer.InternalBooks.CLS_SubSet With {.ConnectionString = Me.ConnectionString}
                Dim info = subsetBal.GetSubSetConfiguration(SubsetCode)
                If Not info Is Nothing Then
                    Return info
                End If
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                ' The subset is created only when the eProductSupplier book is found, with the
                ' title Productos proveedores.
                Dim bId As Integer = cBalBook.GetId("eProductSupplier")
                If bId > 0 Then
                    info = New eBook.EntityObjects.InternalBooks.CLS_SubsetInfo With {
                        .AllowEdit = True, .AllowDelete = True,
                        .Code = SubsetCode, .DisplayEmailButton = True,
                        .DisplayExcelButton = True, .DisplayPreviewButton = True,
                        .SourceId = Me.GetOrCreateeProductSupplier_ZalrevikView,
                        .AllowEditOnGrid = True, .SourceType = eBook.EntityObjects.InternalBooks.CLS_SubsetInfo.eSubSetSourceType.Book,
                        .Title = "Productos proveedores"
                    }
                    info.Id = subsetBal.Save(info)
                    Return info
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Builds eProductSupplier rows, one per concept code not yet stored for the issuing
            ''' supplier, each carrying the issuer RFC and name. Empty codes become Sin clasificar
            ''' before any lookup.
            ''' </summary>
            Public Function GetProductSupplierFromXML(XmlPath As String) As eBook.BusinessLayer.CLS_BookDataset
                Dim entity As New EntityObjects.CLS_ComprobanteInfo
                Dim _ioBal As New CLS_IoXMLBAL
                entity.CFDXML = _ioBal.ReadTextFile(XmlPath, Nothing)
                Dim xmlText As String = entity.CFDXML

                If InStr(1, xmlText, "version=""3.2") Or InStr(1, xmlText, "Version=""3.2") Then '3.2
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(XmlPath)
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eProductSupplier", "1 > 2", Nothing, Me.ConnectionString)
                            Dim ups As String = String.Empty
                            For Each Concepto As EntityObjects.cfdv3_2.ComprobanteConcepto In Comprobante.Conceptos
                                Concepto.noIdentificacion = Funciones.sqlEscape(Concepto.noIdentificacion)
                                ' The placeholder is written into the concept itself, so the
                                ' lookup, the in-file check and the stored Clave all see the same
                                ' text.
                                If String.IsNullOrEmpty(Concepto.noIdentificacion) Then
                                    Concepto.noIdentificacion = "Sin clasificar"
                                End If
                                ups = Concepto.noIdentificacion
                                Dim p As New eBook.BusinessLayer.DefaultBooks.CLS_ProductSupplier With {.ConnectionString = Me.ConnectionString}
                                ' The book is searched by code and issuer RFC together, so the
                                ' same code from two suppliers yields two rows, one per supplier.
                                Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = p.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = ups, .RFCProveedor = Comprobante.Emisor.rfc})
                                If Not ifExist Is Nothing AndAlso ifExist.Count > 0 Then
                                    Continue For
                                End If
                                ' Within one file every concept has the same issuer, so checking
                                ' Clave alone is enough to catch a code repeated in that file.
                                Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & Funciones.sqlEscape(Concepto.noIdentificacion) & "' ")
                                If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                    Continue For
                                End If
                                Dim dr As DataRow = bk.HeaderTable.NewRow
                                dr("Clave") = Funciones.sqlEscape(ups)
                                dr("Medida") = Funciones.sqlEscape(Concepto.unidad)
                                dr("Descripcion") = Funciones.sqlEscape(Concepto.descripcion)
                                dr("ValorUnitario") = Concepto.valorUnitario
                                ' The supplier's RFC and name are stored on every product row so
                                ' each row can be traced to its supplier.
                                dr("RFCProveedor") = Funciones.sqlEscape(Comprobante.Emisor.rfc)
                                dr("RazonSocialProveedor") = Funciones.sqlEscape(Comprobante.Emisor.nombre)
                                bk.HeaderTable.Rows.Add(dr)
                            Next
                            Return bk
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                ElseIf InStr(1, xmlText, "version=""3.3") Or InStr(1, xmlText, "Version=""3.3") Then '3.3
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(XmlPath)
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eProductSupplier", "1 > 2", Nothing, Me.ConnectionString)
                            Dim ups As String = String.Empty
                            For Each Concepto As EntityObjects.cfdv3_3.ComprobanteConcepto In Comprobante.Conceptos
                                ' 3.3 branch: the code is escaped before the placeholder check,
                                ' but the other values are stored as read.
                                Concepto.NoIdentificacion = Funciones.sqlEscape(Concepto.NoIdentificacion)
                                If String.IsNullOrEmpty(Concepto.NoIdentificacion) Then
                                    Concepto.NoIdentificacion = "Sin clasificar"
                                End If
                                ups = Concepto.NoIdentificacion
                                Dim p As New eBook.BusinessLayer.DefaultBooks.CLS_ProductSupplier With {.ConnectionString = Me.ConnectionString}
                                Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = p.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = ups, .RFCProveedor = Comprobante.Emisor.Rfc})
                                If Not ifExist Is Nothing AndAlso ifExist.Count > 0 Then
                                    Continue For
                                End If
                                Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & Concepto.NoIdentificacion & "' ")
                                If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                    Continue For
                                End If
                                Dim dr As DataRow = bk.HeaderTable.NewRow
                                dr("Clave") = ups
                                dr("Medida") = Concepto.Unidad
                                dr("Descripcion") = Concepto.Descripcion
                                dr("ValorUnitario") = Concepto.ValorUnitario
                                ' Issuer Rfc and Nombre from the 3.3 issuer fill the supplier
                                ' columns.
                                dr("RFCProveedor") = Comprobante.Emisor.Rfc
                                dr("RazonSocialProveedor") = Comprobante.Emisor.Nombre
                                bk.HeaderTable.Rows.Add(dr)
                            Next
                            Return bk
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Transaction variant: each code and issuer RFC pair is checked through FindBy on the
            ''' caller's transaction, and the dataset is opened with that transaction.
            ''' </summary>
            Public Function GetProductSupplierFromXML(XmlPath As String, Transaction As CLS_SqlCommandWithTransaction) As eBook.BusinessLayer.CLS_BookDataset
                Dim entity As New EntityObjects.CLS_ComprobanteInfo
                Dim _ioBal As New CLS_IoXMLBAL
                entity.CFDXML = _ioBal.ReadTextFile(XmlPath, Nothing)
                Dim xmlText As String = entity.CFDXML

                If InStr(1, xmlText, "version=""3.2") Or InStr(1, xmlText, "Version=""3.2") Then '3.2
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(XmlPath)
                            ' Passing the transaction as the dataset's third argument matches the
                            ' supplier overload that takes a transaction.
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eProductSupplier", "1 > 2", Transaction)
                            Dim ups As String = String.Empty
                            For Each Concepto As EntityObjects.cfdv3_2.ComprobanteConcepto In Comprobante.Conceptos
                                ' Here the code is not escaped before the placeholder check and
                                ' the lookup; the in-file check and the stored Clave apply
                                ' Funciones.sqlEscape.
                                If String.IsNullOrEmpty(Concepto.noIdentificacion) Then
                                    Concepto.noIdentificacion = "Sin clasificar"
                                End If
                                ups = Concepto.noIdentificacion
                                Dim p As New eBook.BusinessLayer.DefaultBooks.CLS_ProductSupplier
                                ' Lookup by code and issuer RFC on the transaction, so rows
                                ' inserted earlier in the same transaction are seen.
                                Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = p.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = ups, .RFCProveedor = Comprobante.Emisor.rfc}, Transaction)
                                If Not ifExist Is Nothing AndAlso ifExist.Count > 0 Then
                                    Continue For
                                End If
                                Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & Funciones.sqlEscape(Concepto.noIdentificacion) & "' ")
                                If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                    Continue For
                                End If
                                Dim dr As DataRow = bk.HeaderTable.NewRow
                                dr("Clave") = Funciones.sqlEscape(ups)
                                dr("Medida") = Funciones.sqlEscape(Concepto.unidad)
                                dr("Descripcion") = Funciones.sqlEscape(Concepto.descripcion)
                                dr("ValorUnitario") = Concepto.valorUnitario
                                dr("RFCProveedor") = Funciones.sqlEscape(Comprobante.Emisor.rfc)
                                dr("RazonSocialProveedor") = Funciones.sqlEscape(Comprobante.Emisor.nombre)
                                bk.HeaderTable.Rows.Add(dr)
                            Next
                            Return bk
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                ElseIf InStr(1, xmlText, "version=""3.3") Or InStr(1, xmlText, "Version=""3.3") Then '3.3
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim Comprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(XmlPath)
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eProductSupplier", "1 > 2", Transaction)
                            Dim ups As String = String.Empty
                            For Each Concepto As EntityObjects.cfdv3_3.ComprobanteConcepto In Comprobante.Conceptos
                                If String.IsNullOrEmpty(Concepto.NoIdentificacion) Then
                                    Concepto.NoIdentificacion = "Sin clasificar"
                                End If
                                ups = Concepto.NoIdentificacion
                                Dim p As New eBook.BusinessLayer.DefaultBooks.CLS_ProductSupplier
                                Dim ifExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = p.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = ups, .RFCProveedor = Comprobante.Emisor.Rfc}, Transaction)
                                If Not ifExist Is Nothing AndAlso ifExist.Count > 0 Then
                                    Continue For
                                End If
                                Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & Concepto.NoIdentificacion & "' ")
                                If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                    Continue For
                                End If
                                Dim dr As DataRow = bk.HeaderTable.NewRow
                                dr("Clave") = ups
                                dr("Medida") = Concepto.Unidad
                                dr("Descripcion") = Concepto.Descripcion
                                dr("ValorUnitario") = Concepto.ValorUnitario
                                dr("RFCProveedor") = Comprobante.Emisor.Rfc
                                dr("RazonSocialProveedor") = Comprobante.Emisor.Nombre
                                bk.HeaderTable.Rows.Add(dr)
                            Next
                            Return bk
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Inserts the new supplier products when at least one row was built.
            ''' </summary>
            Public Shadows Function SaveProductSupplier(ByVal XmlPath As String) As Integer
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetProductSupplierFromXML(XmlPath)
                If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                    bkData.Update()

                End If
            End Function

            Public Shadows Function SaveProductSupplier(ByVal XmlPath As String, Transaction As CLS_SqlCommandWithTransaction) As Integer
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetProductSupplierFromXML(XmlPath, Transaction)
                If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                    bkData.Update(Transaction)
                End If
            End Function

            ''' <summary>
            ''' Merges all built supplier product rows into the caller's dataset, or replaces that
            ''' dataset when it is Nothing or empty.
            ''' </summary>
            Public Shadows Function SaveProductSupplier(ByVal XmlPath As String, ByRef BookDataSet As eBook.BusinessLayer.CLS_BookDataset) As Boolean
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetProductSupplierFromXML(XmlPath)
                If Not BookDataSet Is Nothing AndAlso Not BookDataSet.HeaderTable Is Nothing AndAlso BookDataSet.HeaderTable.Rows.Count > 0 Then
                    If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                        For Each srcRow As DataRow In bkData.HeaderTable.Rows
                            Dim dr = BookDataSet.HeaderTable.NewRow
                            For Each c As DataColumn In bkData.HeaderTable.Columns
                                dr(c.ColumnName) = srcRow(c.ColumnName)
                            Next

                            ' Collected rows are unique by Clave alone, so across files one code
                            ' stays one row even when two suppliers send it.
                            Dim exist As DataRow() = BookDataSet.HeaderTable.Select("Clave = '" + dr("Clave") + "'")
                            If exist Is Nothing OrElse exist.Count < 1 Then
                                BookDataSet.HeaderTable.Rows.Add(dr)
                            End If
                        Next
                    End If
                Else
                    BookDataSet = bkData
                End If
                Return True
            End Function

        End Class
#End Region
#Region "eProductTrabajador"
        Public Class eProductTrabajador
            Inherits eBook.BusinessLayer.DefaultBooks.CLS_ProductTrabajadorBAL

            Public Const eProductTrabajador_Zalrevik As String = "eProductTrabajador_Zalrevik_View"
            Public Const SubsetCode As String = "eProductTrabajador_Zalrevik_Subset"

            Public Shadows Function GetOrCreateeProductTrabajador_ZalrevikView() As Integer
                Dim v As New eBook.BusinessLayer.CLS_View With {.ConnectionString = Me.ConnectionString}
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                ' The view is built over the eProductTrabajador book's base template.
                Dim info As eBook.EntityObjects.CLS_BookInfo = cBalBook.GetBook("eProductTrabajador")
                Dim t1 As New eBook.BusinessLayer.CLS_Template(info.TemplateId)
                Dim t As New eBook.BusinessLayer.CLS_Template(eProductTrabajador_Zalrevik)
                CType(v, eBook.BusinessLayer.CLS_Template).Description = eProductTrabajador_Zalrevik
                CType(v, eBook.BusinessLayer.CLS_Template).Fields = t1.Fields
                CType(v, eBook.BusinessLayer.CLS_Template).BookId = info.Id
                CType(v, eBook.BusinessLayer.CLS_Template).ParentTemplate = t1.Id
                If Not t Is Nothing AndAlso t.Id > 0 Then
                    CType(v, eBook.BusinessLayer.CLS_Template).Id = t.Id
                End If
                ' Listed fields take slots 5, 25, 45 and so on in Select Case order; RFCProveedor
                ' has a case but is not in this list, so it is hidden by the Else branch.
                Dim fieldNames As String() = {"Clave", "Descripcion",
                    "DescripcionLarga",
                    "CodigoProducto", "CveCtaContable", "DescCtaContable",
                    "Departamento", "DescDepartamento"}
                For Each f As eBook.BusinessLayer.CLS_Template_Fields In CType(v, eBook.BusinessLayer.CLS_Template).Fields
                    If fieldNames.Contains(f.FieldName) Then
                        Select Case f.FieldName
                            Case "Clave"
                                f.Coord_Y = 5
                                f.TabIndex = 1
                                f.Hide = False
                            Case "Descripcion"
                                f.Coord_Y = 25
                                f.TabIndex = 2
                                f.Hide = False
                                f.Width = 112
                            Case "RFCProveedor"
                                f.Coord_Y = 45
                                f.TabIndex = 3
                                f.Description = "RFC Trabajador"
                                f.Hide = False
                            ' DescripcionLarga gets a slot, a caption and a width but stays
                            ' hidden, keeping its place in the tab order.
                            Case "DescripcionLarga"
                                f.Coord_Y = 65
                                f.TabIndex = 4
                                f.Hide = True
                                f.Width = 112
                                f.Description = "Trabajador"
                            Case "CodigoProducto"
                                f.Coord_Y = 85
                                f.TabIndex = 5
                                f.Hide = False
                                f.Width = 112
                            Case "CveCtaContable"
                                f.Coord_Y = 105
                                f.TabIndex = 6
                                f.Hide = False
                            Case "DescCtaContable"
                                f.Coord_Y = 125
                                f.TabIndex = 7
                                f.Hide = False
                            Case "Departamento"
                                f.Coord_Y = 145
                                f.TabIndex = 8
                                f.Hide = False
                            Case "DescDepartamento"
                                f.Coord_Y = 165
                                f.TabIndex = 9
                                f.Hide = False
                        End Select
                        f.Coord_X = 5
                        ' Read-only applies to the listed fields that come from the receipt:
                        ' Clave, Descripcion, CodigoProducto and DescripcionLarga.
                        If (f.FieldName = "Clave") Or (f.FieldName = "Descripcion") _
                            Or (f.FieldName = "CodigoProducto") _
                            Or (f.FieldName = "DescripcionLarga") Or (f.FieldName = "RFCProveedor") Then
                            f.Read_Only = True
                        End If
                    Else
                        f.Hide = True
                    End If
                Next
                CType(v, eBook.BusinessLayer.CLS_Template).Id = CType(v, eBook.BusinessLayer.CLS_Template).Save()
                Return CType(v, eBook.BusinessLayer.CLS_Template).Id
            End Function

            ''' <summary>
            ''' Returns or creates the subset titled Percepciones Deducciones Trabajadores over the
            ''' eProductTrabajador book; Nothing when that book has no positive Id.
            ''' </summary>
            Public Function GetOrCreateDefaultSubset() As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
                Dim subsetBal As New eBook.BusinessLayer.InternalBooks.CLS_SubSet With {.ConnectionString = Me.ConnectionString}
                Dim info = subsetBal.GetSubSetConfiguration(SubsetCode)
                If Not info Is Nothing Then
                    Return info
                End If
                Dim cBalBook As New eBook.BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                Dim bId As Integer = cBalBook.GetId("eProductTrabajador")
                If bId > 0 Then
                    info = New eBook.EntityObjects.InternalBooks.CLS_SubsetInfo With {
                        .AllowEdit = True, .AllowDelete = True,
                        .Code = SubsetCode, .DisplayEmailButton = True,
                        .DisplayExcelButton = True, .DisplayPreviewButton = True,
                        .SourceId = Me.GetOrCreateeProductTrabajador_ZalrevikView,
                        .AllowEditOnGrid = True, .SourceType = eBook.EntityObjects.InternalBooks.CLS_SubsetInfo.eSubSetSourceType.Book,
                        .Title = "Percepciones Deducciones Trabajadores"
                    }
                    info.Id = subsetBal.Save(info)
                    Return info
                End If
                Return Nothing
            End Function

            ''' <summary>
            ''' Builds eProductTrabajador rows from a payroll receipt in four passes: perceptions,
            ''' deductions, overtime and disabilities. Each entry is skipped when its code is
            ''' already stored for that kind, or already added from this file.
            ''' </summary>
            Public Function GetProductTrabajadorFromXML(XmlPath As String) As eBook.BusinessLayer.CLS_BookDataset
                Dim entity As New EntityObjects.CLS_ComprobanteInfo
                Dim _ioBal As New CLS_IoXMLBAL
                entity.CFDXML = _ioBal.ReadTextFile(XmlPath, Nothing)
                Dim xmlText As String = entity.CFDXML

                If InStr(1, xmlText, "version=""3.2") Or InStr(1, xmlText, "Version=""3.2") Then '3.2
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then
                            Dim xmlBAL As New CLS_ReciboBAL With {.ConnectionString = Me.ConnectionString}
                            Dim Comprobante As EntityObjects.cfdv3_2.Comprobante = EntityObjects.cfdv3_2.Comprobante.LoadFromFile(XmlPath)
                            ' CLS_ReciboBAL.GetNominaObject reads the payroll data from the file
                            ' path; its lists drive all four passes.
                            Dim nominaEntity = xmlBAL.GetNominaObject(XmlPath)
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eProductTrabajador", "1 > 2", Nothing, Me.ConnectionString)
                            ' Perceptions are processed only when both the container and its list
                            ' exist and the list has entries.
                            If (Not nominaEntity.PercepcionesEntity Is Nothing) AndAlso (Not nominaEntity.PercepcionesEntity.PersepcionEntity Is Nothing) AndAlso (nominaEntity.PercepcionesEntity.PersepcionEntity.Count > 0) Then
                                Dim claveTmp As String = String.Empty
                                For Each item As CFDLib.Entities.PercepcionEntity In nominaEntity.PercepcionesEntity.PersepcionEntity
                                    claveTmp = item.Clave
                                    Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_ProductTrabajadorBAL With {.ConnectionString = Me.ConnectionString}
                                    ' The kind letter is passed as BarCode, so the stored check is
                                    ' per code and kind: code 001 stored as a deduction does not
                                    ' block 001 as a perception.
                                    Dim productExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = claveTmp, .BarCode = "P"})
                                    If Not productExist Is Nothing AndAlso productExist.Count > 0 Then
                                        Continue For
                                    End If
                                    ' The in-file check is by Clave only, so once a perception
                                    ' with code 001 is added, a deduction 001 later in the same
                                    ' receipt is skipped.
                                    Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & claveTmp.Replace("'", "''") & "' ")
                                    If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim dr As DataRow = bk.HeaderTable.NewRow
                                    dr("Clave") = claveTmp
                                    ' Payroll entries are stored as services with a unit value of
                                    ' 0; Val(0) gives the Double 0.
                                    dr("Medida") = "Servicio"
                                    dr("Descripcion") = item.Concepto
                                    dr("ValorUnitario") = Val(0)
                                    ' CodigoProducto stores the same letter used as BarCode in the
                                    ' lookup, so a later import of this receipt finds the row and
                                    ' skips it.
                                    dr("CodigoProducto") = "P"
                                    bk.HeaderTable.Rows.Add(dr)
                                Next
                            End If

                            ' Deductions: the container is checked for Nothing, and its
                            ' DeduccionEntity list is then read directly.
                            If (Not nominaEntity.DeduccionesEntity Is Nothing) AndAlso (nominaEntity.DeduccionesEntity.DeduccionEntity.Count > 0) Then
                                Dim claveTmp As String = String.Empty
                                For Each item As CFDLib.Entities.DeduccionEntity In nominaEntity.DeduccionesEntity.DeduccionEntity
                                    claveTmp = item.Clave
                                    Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_ProductTrabajadorBAL With {.ConnectionString = Me.ConnectionString}
                                    ' Deduction codes are checked against stored rows of kind D.
                                    Dim productExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = claveTmp, .BarCode = "D"})
                                    If Not productExist Is Nothing AndAlso productExist.Count > 0 Then
                                        Continue For
                                    End If
                                    ' Deduction codes are put into the filter as they are, without
                                    ' doubling apostrophes.
                                    Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & claveTmp & "' ")
                                    If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim dr As DataRow = bk.HeaderTable.NewRow
                                    dr("Clave") = claveTmp
                                    dr("Medida") = "Servicio"
                                    dr("Descripcion") = item.Concepto
                                    dr("ValorUnitario") = Val(0)
                                    dr("CodigoProducto") = "D"
                                    bk.HeaderTable.Rows.Add(dr)
                                Next
                            End If

                            ' Overtime entries are processed only when the list exists and is not
                            ' empty.
                            If (Not nominaEntity.HorasExtraEntity Is Nothing) AndAlso (nominaEntity.HorasExtraEntity.Count > 0) Then
                                Dim claveTmp As String = String.Empty
                                For Each item As CFDLib.Entities.HoraExtraEntity In nominaEntity.HorasExtraEntity
                                    ' Overtime has no separate code, so the hours type serves as
                                    ' both Clave and Descripcion.
                                    claveTmp = item.TipoHoras
                                    Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_ProductTrabajadorBAL With {.ConnectionString = Me.ConnectionString}
                                    Dim productExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = claveTmp, .BarCode = "H"})
                                    If Not productExist Is Nothing AndAlso productExist.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & claveTmp & "' ")
                                    If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim dr As DataRow = bk.HeaderTable.NewRow
                                    dr("Clave") = claveTmp
                                    dr("Medida") = "Servicio"
                                    dr("Descripcion") = item.TipoHoras
                                    dr("ValorUnitario") = Val(0)
                                    dr("CodigoProducto") = "H"
                                    bk.HeaderTable.Rows.Add(dr)
                                Next
                            End If

                            ' Disability entries are keyed by their disability type.
                            If (Not nominaEntity.IncapacidadEntity Is Nothing) AndAlso (nominaEntity.IncapacidadEntity.Count > 0) Then
                                Dim claveTmp As String = String.Empty
                                For Each item As CFDLib.Entities.IncapacidadEntity In nominaEntity.IncapacidadEntity
                                    ' The disability type becomes the Clave of the row and is
                                    ' checked against stored rows of kind I.
                                    claveTmp = item.TipoIncapacidad
                                    Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_ProductTrabajadorBAL With {.ConnectionString = Me.ConnectionString}
                                    Dim productExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = claveTmp, .BarCode = "I"})
                                    If Not productExist Is Nothing AndAlso productExist.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & claveTmp & "' ")
                                    If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim dr As DataRow = bk.HeaderTable.NewRow
                                    dr("Clave") = claveTmp
                                    dr("Medida") = "Servicio"
                                    ' Types 1, 2 and 3 get the descriptions shown; any other type
                                    ' leaves Descripcion unset.
                                    Select Case item.TipoIncapacidad
                                        Case 1
                                            dr("Descripcion") = "Riesgo de trabajo"
                                        Case 2
                                            dr("Descripcion") = "Enfermedad en general"
                                        Case 3
                                            dr("Descripcion") = "Maternidad"
                                    End Select
                                    dr("ValorUnitario") = Val(0)
                                    dr("CodigoProducto") = "I"
                                    bk.HeaderTable.Rows.Add(dr)
                                Next
                            End If


                            ' Returned even with no rows, for example when every entry already
                            ' exists; SaveProductTrabajador checks the row count before writing.
                            Return bk
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                ElseIf InStr(1, xmlText, "version=""3.3") Or InStr(1, xmlText, "Version=""3.3") Then '3.3
                    Try
                        If Not String.IsNullOrEmpty(XmlPath) Then

                            Dim xmlBAL As New CLS_ReciboBAL With {.ConnectionString = Me.ConnectionString}
                            Dim Comprobante As EntityObjects.cfdv3_3.Comprobante = EntityObjects.cfdv3_3.Comprobante.LoadFromFile(XmlPath)
                            Dim nominaEntity = xmlBAL.GetNominaObject(XmlPath)
                            Dim bk As New eBook.BusinessLayer.CLS_BookDataset("eProductTrabajador", "1 > 2", Nothing, Me.ConnectionString)
                            ' Perceptions in 3.3 receipts follow the same rules as in 3.2.
                            If (Not nominaEntity.PercepcionesEntity Is Nothing) AndAlso (Not nominaEntity.PercepcionesEntity.PersepcionEntity Is Nothing) AndAlso (nominaEntity.PercepcionesEntity.PersepcionEntity.Count > 0) Then
                                Dim claveTmp As String = String.Empty
                                For Each item As CFDLib.Entities.PercepcionEntity In nominaEntity.PercepcionesEntity.PersepcionEntity
                                    claveTmp = item.Clave
                                    Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_ProductTrabajadorBAL With {.ConnectionString = Me.ConnectionString}
                                    Dim productExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = claveTmp, .BarCode = "P"})
                                    If Not productExist Is Nothing AndAlso productExist.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & claveTmp.Replace("'", "''") & "' ")
                                    If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim dr As DataRow = bk.HeaderTable.NewRow
                                    dr("Clave") = claveTmp
                                    dr("Medida") = "Servicio"
                                    dr("Descripcion") = item.Concepto
                                    dr("ValorUnitario") = Val(0)
                                    dr("CodigoProducto") = "P"
                                    bk.HeaderTable.Rows.Add(dr)
                                Next
                            End If

                            If (Not nominaEntity.DeduccionesEntity Is Nothing) AndAlso (nominaEntity.DeduccionesEntity.DeduccionEntity.Count > 0) Then
                                Dim claveTmp As String = String.Empty
                                For Each item As CFDLib.Entities.DeduccionEntity In nominaEntity.DeduccionesEntity.DeduccionEntity
                                    claveTmp = item.Clave
                                    Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_ProductTrabajadorBAL With {.ConnectionString = Me.ConnectionString}
                                    Dim productExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = claveTmp, .BarCode = "D"})
                                    If Not productExist Is Nothing AndAlso productExist.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & claveTmp & "' ")
                                    If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim dr As DataRow = bk.HeaderTable.NewRow
                                    dr("Clave") = claveTmp
                                    dr("Medida") = "Servicio"
                                    dr("Descripcion") = item.Concepto
                                    dr("ValorUnitario") = Val(0)
                                    dr("CodigoProducto") = "D"
                                    bk.HeaderTable.Rows.Add(dr)
                                Next
                            End If

                            If (Not nominaEntity.HorasExtraEntity Is Nothing) AndAlso (nominaEntity.HorasExtraEntity.Count > 0) Then
                                Dim claveTmp As String = String.Empty
                                For Each item As CFDLib.Entities.HoraExtraEntity In nominaEntity.HorasExtraEntity
                                    claveTmp = item.TipoHoras
                                    Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_ProductTrabajadorBAL With {.ConnectionString = Me.ConnectionString}
                                    Dim productExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = claveTmp, .BarCode = "H"})
                                    If Not productExist Is Nothing AndAlso productExist.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & claveTmp & "' ")
                                    If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim dr As DataRow = bk.HeaderTable.NewRow
                                    dr("Clave") = claveTmp
                                    dr("Medida") = "Servicio"
                                    dr("Descripcion") = item.TipoHoras
                                    dr("ValorUnitario") = Val(0)
                                    dr("CodigoProducto") = "H"
                                    bk.HeaderTable.Rows.Add(dr)
                                Next
                            End If

                            If (Not nominaEntity.IncapacidadEntity Is Nothing) AndAlso (nominaEntity.IncapacidadEntity.Count > 0) Then
                                Dim claveTmp As String = String.Empty
                                For Each item As CFDLib.Entities.IncapacidadEntity In nominaEntity.IncapacidadEntity
                                    claveTmp = item.TipoIncapacidad
                                    Dim b1 As New eBook.BusinessLayer.DefaultBooks.CLS_ProductTrabajadorBAL With {.ConnectionString = Me.ConnectionString}
                                    Dim productExist As List(Of eBook.EntityObjects.DefaultBooks.CLS_ProductInfo) = b1.FindBy(New eBook.EntityObjects.DefaultBooks.CLS_ProductInfo With {.Code = claveTmp, .BarCode = "I"})
                                    If Not productExist Is Nothing AndAlso productExist.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim DataInBook As DataRow() = bk.HeaderTable.Select("Clave = '" & claveTmp & "' ")
                                    If Not DataInBook Is Nothing AndAlso DataInBook.Count > 0 Then
                                        Continue For
                                    End If
                                    Dim dr As DataRow = bk.HeaderTable.NewRow
                                    dr("Clave") = claveTmp
                                    dr("Medida") = "Servicio"
                                    Select Case item.TipoIncapacidad
                                        Case 1
                                            dr("Descripcion") = "Riesgo de trabajo"
                                        Case 2
                                            dr("Descripcion") = "Enfermedad en general"
                                        Case 3
                                            dr("Descripcion") = "Maternidad"
                                    End Select
                                    dr("ValorUnitario") = Val(0)
                                    dr("CodigoProducto") = "I"
                                    bk.HeaderTable.Rows.Add(dr)
                                Next
                            End If

                            ' Returned after all four passes; rows appear in pass order,
                            ' perceptions first.
                            Return bk
                        End If
                    Catch iox As Exception
                        Throw New Exception(iox.Message)
                    End Try
                End If
                ' Reached when the text has neither version marker or XmlPath is empty.
                Return Nothing
            End Function

            ''' <summary>
            ''' Inserts the new worker product rows when the receipt produced at least one.
            ''' </summary>
            Public Shadows Function SaveProductTrabajador(ByVal XmlPath As String) As Integer
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetProductTrabajadorFromXML(XmlPath)
                If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                    bkData.Update()

                End If
            End Function

            ''' <summary>
            ''' Merges every built worker product row into the caller's dataset, or replaces that
            ''' dataset when it is Nothing or empty.
            ''' </summary>
            Public Shadows Function SaveProductTrabajador(ByVal XmlPath As String, ByRef BookDataSet As eBook.BusinessLayer.CLS_BookDataset) As Boolean
                Dim bkData As eBook.BusinessLayer.CLS_BookDataset = GetProductTrabajadorFromXML(XmlPath)
                If Not BookDataSet Is Nothing AndAlso Not BookDataSet.HeaderTable Is Nothing AndAlso BookDataSet.HeaderTable.Rows.Count > 0 Then
                    If Not bkData Is Nothing AndAlso Not bkData.HeaderTable Is Nothing AndAlso bkData.HeaderTable.Rows.Count > 0 Then
                        For Each srcRow As DataRow In bkData.HeaderTable.Rows
                            Dim dr = BookDataSet.HeaderTable.NewRow
                            For Each c As DataColumn In bkData.HeaderTable.Columns
                                dr(c.ColumnName) = srcRow(c.ColumnName)
                            Next

                            ' Collected rows are unique by Clave alone, without the kind letter,
                            ' matching the in-file check of GetProductTrabajadorFromXML.
                            Dim exist As DataRow() = BookDataSet.HeaderTable.Select("Clave = '" + dr("Clave") + "'")
                            If exist Is Nothing OrElse exist.Count < 1 Then
                                BookDataSet.HeaderTable.Rows.Add(dr)
                            End If
                        Next
                    End If
                Else
                    ' The caller's reference may become Nothing here when the receipt produced no
                    ' dataset.
                    BookDataSet = bkData
                End If
                Return True
            End Function

        End Class
#End Region

    End Class
End Namespace
