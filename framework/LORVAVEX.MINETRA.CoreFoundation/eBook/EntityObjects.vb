Namespace eBook.EntityObjects

    ''' <summary>A book: a table of documents described by metadata (dbCONF_BLOQ / DBMAESTRA and its template).</summary>
    Public Class CLS_BookInfo
        Public Property Id As Integer
        Public Property Name As String
        Public Property Description As String
        ''' <summary>Header table (dbENC{Id}) and detail table (dbDET{Id}).</summary>
        Public Property TableName As String
        Public Property DetailTableName As String
        Public Property TemplateId As Integer
        ''' <summary>Next document number to assign (FOL_ACT).</summary>
        Public Property ActualFolio As Integer
        Public Property IsForModule As Boolean
        Public Property ModuleName As String
    End Class

    ''' <summary>A saved query: its SQL text, run with the parameters it names.</summary>
    Public Class CLS_ReportInfo
        Public Enum eReportType
            Report = 0
            ReportAlias = 1
        End Enum
        Public Property Id As Integer
        Public Property Name As String
        Public Property Description As String
        Public Property SQLStatement As String
        Public Property ReportType As eReportType
        ''' <summary>When set, the caller rewrites the stored definition on every check.</summary>
        Public Property ActualizarPorChk As Boolean
    End Class

    ''' <summary>A file attached to a record of a program (ProgramSec = program/book, IdSec = record).</summary>
    Public Class CLS_FileAttachInfo
        Public Property Id As Integer
        Public Property ProgramSec As String
        Public Property IdSec As Integer
        Public Property FileName As String
        Public Property ContentType As String
        Public Property FileData As Byte()
        Public Property FileSize As Long
        Public Property AttachDate As DateTime
    End Class

    ''' <summary>One series of a chart of the dashboards.</summary>
    Public Class SeriesInfo
        Public Property Name As String
        Public Property ArgumentField As String
        Public Property ValueField As String
    End Class

End Namespace

Namespace eBook.EntityObjects.DefaultBooks

    Public Class CLS_CompaniaInfo
        Public Property Id As Integer
        Public Property Rfc As String
        Public Property RazonSocial As String
    End Class

    Public Class CLS_ClientInfo
        Public Property Id As Integer
        Public Property Code As String
        Public Property RFC As String
        Public Property RazonSocial As String
    End Class

    Public Class CLS_SupplierInfo
        Public Property Id As Integer
        Public Property Code As String
        Public Property RFC As String
        Public Property RazonSocial As String
    End Class

    Public Class CLS_EmployeeInfo
        Public Property Id As Integer
        Public Property Code As String
        Public Property NumEmpleado As String
        Public Property RFC As String
    End Class

    Public Class CLS_ProductInfo
        Public Property Id As Integer
        Public Property Code As String
        Public Property BarCode As String
        Public Property RFCProveedor As String
        Public Property Description As String
    End Class

End Namespace

Namespace eBook.EntityObjects.InternalBooks

    ''' <summary>A saved view over a book or a report: what it shows (SourceType/SourceId), its filter and its buttons.</summary>
    Public Class CLS_SubsetInfo
        Public Enum eSubSetSourceType
            Book = 0
            Report = 1
        End Enum
        Public Property Id As Integer
        Public Property Code As String
        Public Property Title As String
        Public Property SourceType As eSubSetSourceType
        Public Property SourceId As Integer
        Public Property TemplateId As Integer
        ''' <summary>Condition (SQL WHERE text) the subset applies to its source.</summary>
        Public Property Filter As String
        Public Property AllowEdit As Boolean
        Public Property AllowNew As Boolean
        Public Property AllowDelete As Boolean
        Public Property AllowEditOnGrid As Boolean
        Public Property MultiSelect As Boolean
        Public Property DisplayEmailButton As Boolean
        Public Property DisplayExcelButton As Boolean
        Public Property DisplayPreviewButton As Boolean
        Public Property Processes As List(Of CLS_SubsetProcessInfo)
    End Class

    ''' <summary>A process (button) a subset offers over its selected rows.</summary>
    Public Class CLS_SubsetProcessInfo
        Public Property Id As Integer
        Public Property SubsetId As Integer
        Public Property Name As String
        Public Property Description As String
    End Class

    ''' <summary>A saved OLAP cube: the report it reads and its row/column/data fields.</summary>
    Public Class CLS_OLAPCubeInfo
        Public Property Id As Integer
        Public Property Name As String
        Public Property Description As String
        Public Property ReportId As Integer
        Public Property RowFields As String
        Public Property ColumnFields As String
        Public Property DataFields As String
    End Class

End Namespace
