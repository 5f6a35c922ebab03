Namespace SAM

    ''' <summary>
    ''' The right to open a screen: the menu id (or the screen id, as the transaction screens pass it) must be
    ''' a screen of MNU_MST and the user must exist.
    ''' </summary>
    Public Class ClsSecurity

        ''' <summary>
        ''' {"-1"} when valid, else {code, ERRMSG xml with the reason appended to StrErrMsg}.
        ''' </summary>
        Public Function FuncisMnuValid(ByVal StrUnqId As Object, ByVal StrUsrId As Object, ByVal StrMnuId As Object, ByVal StrDateTime As String, ByVal StrBrId As Object, ByVal StrJobRole As Object, ByVal StrErrMsg As String) As String()
            Try
                Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
                If OMCore.OMDatabase.FnQuery("SELECT UsrId FROM USR_MST WHERE UsrId = @p0", CStr(StrUsrId)).Rows.Count = 0 Then
                    Return New String() {"S001", objXmlMsg.FuncAppendMessage(StrErrMsg, "S001", "Validation", "User " & StrUsrId & " is not known.", "")}
                End If
                If OMCore.OMDatabase.FnQuery("SELECT MId FROM MNU_MST WHERE (MId = @p0 OR ScrId = @p0) AND MnuType = 'S'", CStr(StrMnuId)).Rows.Count = 0 Then
                    Return New String() {"S002", objXmlMsg.FuncAppendMessage(StrErrMsg, "S002", "Validation", "Menu id " & StrMnuId & " is not a screen of the menu.", "")}
                End If
                Return New String() {"-1"}
            Catch ex As Exception
                Throw
            End Try
        End Function

    End Class

End Namespace
