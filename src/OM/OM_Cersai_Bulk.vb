Namespace OM_CustInfo

    Public Class OM_Cersai_Bulk
        Inherits WELNONO.OMCore.OMUpload

        Public Sub New()
            MyBase.New(GetType(DAL_CustInfo.DAL_Cersai_Bulk), "FilePath", "Purpose")
        End Sub

        ''' <summary>Applies the newest stored batch of the uploaded file (StrFileName): its rows become Processed.
        ''' Refused when the file has no stored rows.</summary>
        Public Function FnCallUpdateEvent(ByVal StrXml As String, ByVal CtlName As String, ByVal EventName As String, ByVal StrFileName As String, Optional ByVal blnOverride As Object = False) As String()
            Return FnRun(StrXml, Function() FnApplyBatch(StrFileName))
        End Function

        Private Function FnApplyBatch(ByVal StrFileName As String) As String
            Dim StrBatchId As String = FnBatchId(StrFileName)
            If StrBatchId = "" Then Return FnRefuse("No rows of " & StrFileName & " are stored")
            ProcExec("UPDATE OM_UPLOAD SET Status = 'Processed' WHERE BatchId = @p0", StrBatchId)
            Return "-1"
        End Function

    End Class

End Namespace
