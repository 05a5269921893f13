Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.PROCNASA.DataAccess

Namespace eBook.BusinessLayer.DefaultBooks

    ''' <summary>
    ''' A default book (clients, suppliers, workers, products …): reads its live documents (NUM_DOC &gt; 0)
    ''' by the columns the caller sets.
    ''' </summary>
    Public MustInherit Class CLS_DefaultBookBAL
        Inherits Common.DataLayer.CLS_BaseDataObject

        ''' <summary>
        ''' Each subclass returns only its book name here. Rows resolves that name to the book's
        ''' header table, so the shared readers below work on any book. Trabajador,
        ''' CLS_ProductSupplier and CLS_ProductTrabajadorBAL override it again to reuse their
        ''' parent's FindBy on another book.
        ''' </summary>
        Protected MustOverride ReadOnly Property DefaultBookName As String

        ''' <summary>Rows whose columns equal the given values (a Nothing/empty value is not a condition).</summary>
        Protected Function Rows(ByVal Transaction As CLS_SqlCommandWithTransaction, ParamArray ColumnsAndValues As String()) As DataRowCollection
            Dim table As String
            ' Without a transaction, the lookup goes through CLS_MAESTRA on this object's
            ' connection string. With one, the same join and the same active-book filter (ESTATUS
            ' = 'A') run through DB.Scalar with the transaction passed in.
            If Transaction Is Nothing Then
                table = New DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(DefaultBookName)
            Else
                table = DB.Str(DB.Scalar(Nothing, "SELECT M.TAB_ENC FROM DBMAESTRA M INNER JOIN dbCONF_BLOQ B ON B.CVE_BLOQ = M.CVE_BLOQ WHERE B.DES_BLOQ = @n AND B.ESTATUS = 'A'", DB.P("@n", UCase(DefaultBookName)), Transaction))
            End If
            ' An empty name means the book is not in DBMAESTRA or its dbCONF_BLOQ entry is not
            ' active. It is caught here, before any SQL is built from the table name.
            If String.IsNullOrEmpty(table) Then Throw New Exception(String.Format("No existe el book {0}", DefaultBookName))
            ' NUM_DOC > 0 keeps only live documents. The table name goes into the text as read
            ' from DBMAESTRA.
            Dim sql = "SELECT * FROM " & table & " WHERE NUM_DOC > 0"
            Dim pars As New List(Of KeyValuePair(Of String, Object))
            ' The array is read as column/value pairs. The loop stops at Length - 2, so a trailing
            ' unpaired item is ignored. For example, ("RFC", "X", "Clave", "") gives " AND RFC =
            ' @p0" at i = 0 and skips i = 2 because its value is empty. When all values are empty,
            ' every live row comes back.
            For i As Integer = 0 To ColumnsAndValues.Length - 2 Step 2
                If String.IsNullOrEmpty(ColumnsAndValues(i + 1)) Then Continue For
                ' The column name is written into the SQL text as given, and only the value
                ' becomes a parameter. Naming the parameter by pair index keeps each parameter
                ' name unique.
                sql &= String.Format(" AND {0} = @p{1}", ColumnsAndValues(i), i)
                pars.Add(New KeyValuePair(Of String, Object)("@p" & i, ColumnsAndValues(i + 1)))
            Next
            ' Ordering by NUM_DOC means callers' FirstOrDefault gives the lowest live document
            ' number and LastOrDefault the highest.
            Return DB.Table(ConnectionString, sql & " ORDER BY NUM_DOC", pars, Transaction).Rows
        End Function

        ''' <summary>
        ''' Gives an empty string when the book's table has no such column. This lets one mapping
        ''' serve books whose tables differ, such as a product book without RFCProveedor. NUM_DOC is
        ''' read directly and must exist.
        ''' </summary>
        Protected Shared Function Col(ByVal r As DataRow, ByVal Name As String) As String
            Return If(r.Table.Columns.Contains(Name), DB.Str(r(Name)), String.Empty)
        End Function

        Protected Shared Function ToProduct(ByVal r As DataRow) As CLS_ProductInfo
            Return New CLS_ProductInfo With {.Id = DB.Int(r("NUM_DOC")), .Code = Col(r, "Clave"), .BarCode = Col(r, "CodigoProducto"),
                                             .RFCProveedor = Col(r, "RFCProveedor"), .Description = Col(r, "Descripcion")}
        End Function

        ''' <summary>The products whose Clave is one of the codes.</summary>
        Protected Function ProductsByCodes(ByVal Codes As List(Of String)) As List(Of CLS_ProductInfo)
            ' Matching ignores case, so code "abc" finds Clave "ABC". The whole live book is read
            ' and filtered in memory rather than in SQL.
            Dim wanted As New HashSet(Of String)(Codes, StringComparer.OrdinalIgnoreCase)
            Return Rows(Nothing).Cast(Of DataRow).Where(Function(r) wanted.Contains(Col(r, "Clave"))).Select(AddressOf ToProduct).ToList()
        End Function

    End Class

    ''' <summary>The company's own data (book eFact_CompanyInfo, its last document; Nothing when none is configured).</summary>
    Public Class CLS_CompaniaBAL
        Inherits CLS_DefaultBookBAL

        Protected Overrides ReadOnly Property DefaultBookName As String
            Get
                Return "eFact_CompanyInfo"
            End Get
        End Property

        Public Function GetCompaniaInfo() As CLS_CompaniaInfo
            ' Rows comes back sorted by NUM_DOC, so LastOrDefault takes the highest document
            ' number. A book with no live documents gives Nothing. A missing or inactive book
            ' makes Rows throw.
            Dim r = Rows(Nothing).Cast(Of DataRow).LastOrDefault()
            If r Is Nothing Then Return Nothing
            Return New CLS_CompaniaInfo With {.Id = DB.Int(r("NUM_DOC")), .Rfc = Col(r, "Rfc"), .RazonSocial = Col(r, "RazonSocial")}
        End Function
    End Class

    ''' <summary>Clients (book eClient).</summary>
    Public Class Client
        Inherits CLS_DefaultBookBAL

        Protected Overrides ReadOnly Property DefaultBookName As String
            Get
                Return "eClient"
            End Get
        End Property

        Public Function FindBy(ByVal Info As CLS_ClientInfo, Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing) As List(Of CLS_ClientInfo)
            ' RFC and Clave become conditions only when set, so a probe with both empty returns
            ' every live client. Info itself must not be Nothing.
            Return Rows(Transaction, "RFC", Info.RFC, "Clave", Info.Code).Cast(Of DataRow).Select(
                Function(r) New CLS_ClientInfo With {.Id = DB.Int(r("NUM_DOC")), .RFC = Col(r, "RFC"), .Code = Col(r, "Clave"), .RazonSocial = Col(r, "RazonSocial")}).ToList()
        End Function
    End Class

    ''' <summary>Workers by RFC (book eTrabajador).</summary>
    Public Class Trabajador
        Inherits Client

        ''' <summary>
        ''' Reuses Client.FindBy against eTrabajador. That book's rows are mapped through the same
        ''' RFC, Clave and RazonSocial columns; any column it lacks comes back empty.
        ''' </summary>
        Protected Overrides ReadOnly Property DefaultBookName As String
            Get
                Return "eTrabajador"
            End Get
        End Property
    End Class

    ''' <summary>Suppliers (book eSupplier).</summary>
    Public Class CLS_SupplierBAL
        Inherits CLS_DefaultBookBAL

        Protected Overrides ReadOnly Property DefaultBookName As String
            Get
                Return "eSupplier"
            End Get
        End Property

        Public Function FindBy(ByVal Info As CLS_SupplierInfo, Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing) As List(Of CLS_SupplierInfo)
            ' Same rule as the client search: each empty field of the probe is dropped from the
            ' filter.
            Return Rows(Transaction, "RFC", Info.RFC, "Clave", Info.Code).Cast(Of DataRow).Select(
                Function(r) New CLS_SupplierInfo With {.Id = DB.Int(r("NUM_DOC")), .RFC = Col(r, "RFC"), .Code = Col(r, "Clave"), .RazonSocial = Col(r, "RazonSocial")}).ToList()
        End Function
    End Class

    ''' <summary>Employees by number (book eEmployee).</summary>
    Public Class CLS_EmployeeBAL
        Inherits CLS_DefaultBookBAL

        Protected Overrides ReadOnly Property DefaultBookName As String
            Get
                Return "eEmployee"
            End Get
        End Property

        Private Function ToEmployee(ByVal r As DataRow) As CLS_EmployeeInfo
            ' Passes Nothing through, so a FirstOrDefault with no match reaches the caller as
            ' Nothing.
            If r Is Nothing Then Return Nothing
            Return New CLS_EmployeeInfo With {.Id = DB.Int(r("NUM_DOC")), .NumEmpleado = Col(r, "NumEmpleado"), .RFC = Col(r, "RFC"), .Code = Col(r, "Clave")}
        End Function

        ''' <summary>The first employee with that number, or Nothing.</summary>
        Public Function GetEmployeeByNumEmpleado(ByVal NumEmpleado As String) As CLS_EmployeeInfo
            ' An empty NumEmpleado adds no condition, so the first live employee (lowest NUM_DOC)
            ' is returned instead of Nothing.
            Return ToEmployee(Rows(Nothing, "NumEmpleado", NumEmpleado).Cast(Of DataRow).FirstOrDefault())
        End Function

        Public Function GetEmployeeByNumEmpleadoAndRFC(ByVal NumEmpleado As String, ByVal RFC As String) As CLS_EmployeeInfo
            ' Both must match. If either argument is empty, only the other one filters.
            Return ToEmployee(Rows(Nothing, "NumEmpleado", NumEmpleado, "RFC", RFC).Cast(Of DataRow).FirstOrDefault())
        End Function
    End Class

    ''' <summary>Products (book eProduct).</summary>
    Public Class CLS_ProductBAL
        Inherits CLS_DefaultBookBAL

        Protected Overrides ReadOnly Property DefaultBookName As String
            Get
                Return "eProduct"
            End Get
        End Property

        Public Function FindBy(ByVal Info As CLS_ProductInfo, Optional ByVal Transaction As CLS_SqlCommandWithTransaction = Nothing) As List(Of CLS_ProductInfo)
            ' Up to three conditions apply (Clave, CodigoProducto, RFCProveedor), each only when
            ' set on the probe.
            Return Rows(Transaction, "Clave", Info.Code, "CodigoProducto", Info.BarCode, "RFCProveedor", Info.RFCProveedor).Cast(Of DataRow).Select(AddressOf ToProduct).ToList()
        End Function

        Public Function FindByCodes(ByVal Codes As List(Of String)) As List(Of CLS_ProductInfo)
            ' On a subclass this reads that subclass's book, because ProductsByCodes goes through
            ' Rows and DefaultBookName.
            Return ProductsByCodes(Codes)
        End Function
    End Class

    ''' <summary>Products by supplier (book eProductSupplier).</summary>
    Public Class CLS_ProductSupplier
        Inherits CLS_ProductBAL

        ''' <summary>
        ''' Inherits FindBy and FindByCodes unchanged and points them at eProductSupplier.
        ''' </summary>
        Protected Overrides ReadOnly Property DefaultBookName As String
            Get
                Return "eProductSupplier"
            End Get
        End Property
    End Class

    ''' <summary>Payroll concepts by kind P/D/H/I in CodigoProducto (book eProductTrabajador).</summary>
    Public Class CLS_ProductTrabajadorBAL
        Inherits CLS_ProductBAL

        ''' <summary>
        ''' Same readers as CLS_ProductBAL over eProductTrabajador. The kind code is matched through
        ''' FindBy's BarCode field, which maps to CodigoProducto.
        ''' </summary>
        Protected Overrides ReadOnly Property DefaultBookName As String
            Get
                Return "eProductTrabajador"
            End Get
        End Property
    End Class

End Namespace
