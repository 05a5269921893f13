
Namespace eBOOK
    ''' <summary>Opens a saved subset in its grid window.</summary>
    Public Class CLS_Subset

        ''' <summary>Shows subset SubsetId; Parameters go to its report. Modal waits until the window closes.</summary>
        Public Sub PerformSubSet(ByVal SubsetId As Integer, ByVal Parameters As Hashtable, ByVal Modal As Boolean)
            Dim bal As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet()
            Dim info = bal.GetSubSetConfiguration(SubsetId)
            If info Is Nothing Then Throw New Exception(String.Format("No existe el subset {0}", SubsetId))
            If info.Processes Is Nothing Then info.Processes = bal.GetSubsetProcessList(info.Id)
            Dim form As New Forms.xEBC560013(info) With {.Parameters = Parameters}
            If Modal Then
                Using form
                    form.ShowDialog()
                End Using
            Else
                form.Show()
            End If
        End Sub

    End Class
End Namespace
