Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace BusinessLayer

    ''' <summary>The saved views (subsets) over one of Zalrevik's books that its options show (log, payments …).</summary>
    Friend Module BookSubsets

        ''' <summary>The subset of that code, created the first time over the book's template (with the filter, if any).</summary>
        Friend Function GetOrCreateBookSubset(ByVal Code As String, ByVal Title As String, ByVal Book As CLS_BookInfo, Optional ByVal Filter As String = Nothing) As CLS_SubsetInfo
            Dim subsets As New CLS_SubSet
            Dim info = subsets.GetSubSetConfiguration(Code)
            If info IsNot Nothing Then Return info
            info = New CLS_SubsetInfo With {.Code = Code, .Title = Title, .SourceType = CLS_SubsetInfo.eSubSetSourceType.Book, .SourceId = Book.TemplateId,
                .TemplateId = Book.TemplateId, .DisplayExcelButton = True, .Filter = Filter}
            subsets.Save(info)
            Return info
        End Function

    End Module

End Namespace
