Namespace BusinessLayer

    ''' <summary>The document types the SAP XML list service is asked for (book gTipoDocumentos).</summary>
    Public Class CLS_gTipoDocumentoBAL
        ''' <summary>The book the SAP import screens read (TypeDocument, Description; "ALL" stands for every type).</summary>
        Public Const BookName As String = "gTipoDocumentos"
    End Class

End Namespace
