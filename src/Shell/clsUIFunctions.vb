''' <summary>
''' Get It (a screen code typed in txtGetIt opens that screen) and the look-up of a pending record's id.
''' </summary>
Public Class clsUIFunctions

    'Separates the parts of Session(<SCR> & "CALLED"): acronym, screen type, mode, key values.
    Public Function FnGetDelimiter(ByVal StrPurpose As String) As String
        Return "|"
    End Function

    ''' <summary>
    ''' The screen whose ScrId is the typed code, as the keys the pages read (PageType is its
    ''' address); Nothing when no screen has that code.
    ''' </summary>
    Public Function FnGetItCommon(ByVal StrGetIt As String, ByVal StrScrId As String, ByVal UsrId As Object, ByVal JobRole As Object) As Collection
        Try
            Dim dtMnu As DataTable = OMCore.OMDatabase.FnQuery("SELECT " & ShellData.MenuColumns & " FROM MNU_MST WHERE UPPER(ScrId) = @p0 AND MnuType = 'S'", UCase(Trim(StrGetIt)))
            If dtMnu.Rows.Count = 0 Then Return Nothing
            Dim DrMnu As DataRow = dtMnu.Rows(0)
            Dim ColGetIt As New Collection
            ColGetIt.Add(-1, "HasValues")
            ColGetIt.Add(DrMnu("MId"), "MnuId")
            ColGetIt.Add(DrMnu("ScrId"), "ScreenId")
            ColGetIt.Add(DrMnu("MenuPath"), "MenuPath")
            ColGetIt.Add(DrMnu("AccessRights"), "AccessRights")
            ColGetIt.Add(DrMnu("ScrId"), "ScrAcronym")
            ColGetIt.Add("", "ScrType")
            ColGetIt.Add("", "Mode")
            ColGetIt.Add("", "KeyFields")
            ColGetIt.Add(1, "SplitLength")
            ColGetIt.Add(ShellData.FnScreenUrl(DrMnu), "PageType")
            Return ColGetIt
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' {"-1", RecId} of the pending (State U) record of the menu id whose key is KeyFields (key values
    ''' joined with "|"), else {"0", ""}.
    ''' </summary>
    Public Function FnGetUnAuthorizedId(ByVal StrUnqId As String, ByVal StrMnuId As String, ByVal KeyFields As String) As String()
        Try
            Dim dtRec As DataTable = OMCore.OMDatabase.FnQuery("SELECT RecId FROM OM_REC WHERE State = 'U' AND MnuId = @p0 AND RecKey = @p1 ORDER BY RecId DESC LIMIT 1", StrMnuId, KeyFields)
            If dtRec.Rows.Count = 0 Then Return New String() {"0", ""}
            Return New String() {"-1", CStr(dtRec.Rows(0)("RecId"))}
        Catch ex As Exception
            Throw
        End Try
    End Function

    'The pending transaction of a branch, operation, business date and instrument group.
    Public Function FnGetUnAuthorizedTxnId(ByVal StrUnqId As String, ByVal StrBrId As String, ByVal StrMnuId As String, ByVal StrOprId As String, ByVal StrBusnDt As String, ByVal StrInsGrpId As String) As String()
        Return FnGetUnAuthorizedId(StrUnqId, StrMnuId, StrBrId & "|" & StrOprId & "|" & StrBusnDt & "|" & StrInsGrpId)
    End Function

End Class
