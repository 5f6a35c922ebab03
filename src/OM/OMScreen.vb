Namespace OMCore

    ''' <summary>
    ''' Middle tier of a screen. A page hands its request (entity variables, data set and ERRMSG, written by
    ''' clsXMLMessage) to one of the Fn* members; the entity variable evOprtnTag says which toolbar action it
    ''' is. Records are kept in OM_REC as the page's data set, one row a version: L live, U pending change
    ''' (new, modify or delete) waiting for a second user to approve or reject it, F draft, H history,
    ''' R rejected. A record is found by the OM class (Family) and its key field values joined with "|".
    ''' Every member answers {code, reply, ""}: code "-1" on success, else "0" with a Validations message;
    ''' the reply echoes every entity variable and every table and column of the request.
    ''' </summary>
    Public MustInherit Class OMScreen

        Private ReadOnly StrKeyFlds() As String
        Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
        Private ColnEntVar() As Collection
        Protected dsFlds As DataSet
        Private StrErrMsg As String
        ''' <summary>The third element of the answer (a data set XML of the page-specific members), else "".</summary>
        Protected StrExtra As String
        Private StrRecKey As String
        Private blnKeyFilled As Boolean

        Public Property ScrXmlSchema As String
        Public Property ScrXmlCaption As String
        Public Property ParentXML As String
        Public Property ParentScrId As String
        Public Property ParentMnuId As String

        ''' <summary>KeyFlds: the columns of the page data set that make the record key, in the page's order.</summary>
        Protected Sub New(ByVal ParamArray KeyFlds() As String)
            StrKeyFlds = KeyFlds
        End Sub

#Region " Members the pages call "

        Public Function FnInitPage(ByVal StrXml As String, Optional ByVal blnOverride As Object = False) As String()
            Return FnRun(StrXml, AddressOf FnInit)
        End Function

        Public Function FnFetchFrmDB(ByVal StrXml As String, Optional ByVal blnOverride As Object = False) As String()
            Return FnRun(StrXml, AddressOf FnFetch)
        End Function

        Public Function FnSetToDB(ByVal StrXml As String, Optional ByVal blnOverride As Object = False) As String()
            Return FnRun(StrXml, AddressOf FnSave)
        End Function

        Public Function FnDeleteFrmDB(ByVal StrXml As String, Optional ByVal blnOverride As Object = False) As String()
            Return FnRun(StrXml, AddressOf FnDelete)
        End Function

        Public Function FnCallFrmUIEvent(ByVal StrXml As String, ByVal CtlName As String, ByVal EventName As String, Optional ByVal Arg4 As Object = Nothing, Optional ByVal Arg5 As Object = Nothing) As String()
            Return FnRun(StrXml, Function() FnUIEvent(CtlName, EventName, Arg4, Arg5))
        End Function

        ''' <summary>The list items of a purpose (any case) as DataSet XML: column 0 the text, column 1 the value.</summary>
        Public Function FnRtnListItem(ByVal StrPurpose As String, ByVal StrXml As String, Optional ByVal blnFlag As Boolean = False) As String
            Dim dsList As New DataSet("LIST")
            Dim TblItems As DataTable = FnQuery("SELECT Text, Value FROM OM_LIST WHERE Purpose = @p0 ORDER BY Seq", StrPurpose)
            TblItems.TableName = "ITEM"
            dsList.Tables.Add(TblItems)
            Return dsList.GetXml()
        End Function

#End Region

#Region " Actions "

        ''' <summary>A field or button event of the page; the reply echoes the request unless the screen's class answers it.</summary>
        Protected Overridable Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            Return "-1"
        End Function

        Protected Function FnRun(ByVal StrXml As String, ByVal FnAction As Func(Of String)) As String()
            Dim StrCode As String
            ColnEntVar = New Collection() {}
            dsFlds = New DataSet("DETAIL")
            StrErrMsg = "<ERRMSG></ERRMSG>"
            StrExtra = ""
            Try
                objXmlMsg.FuncGetXMLString(StrXml, ColnEntVar, dsFlds, StrErrMsg, ScrXmlSchema)
                ProcReadKey()
                StrCode = FnAction()
            Catch Ex As Exception
                StrCode = FnRefuse(Ex.Message)
            End Try
            Return New String() {StrCode, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), StrExtra}
        End Function

        ''' <summary>First load: an empty operating branch or business date takes the user's.</summary>
        Private Function FnInit() As String
            For Each Tbl As DataTable In dsFlds.Tables
                If Tbl.Rows.Count > 0 Then
                    If Tbl.Columns.Contains("OprBrID") AndAlso FnCell(Tbl, "OprBrID") = "" Then Tbl.Rows(0)("OprBrID") = FnRtnColValue("evBrId")
                    If Tbl.Columns.Contains("BusnsDt") AndAlso FnCell(Tbl, "BusnsDt") = "" Then Tbl.Rows(0)("BusnsDt") = FnRtnColValue("evBusnsDt")
                End If
            Next
            Return "-1"
        End Function

        ''' <summary>N checks the key is free; M and V load the live version, G the draft, H the last previous
        ''' version, U the pending change (by HDU_PK_ID, else by key).</summary>
        Private Function FnFetch() As String
            Dim StrMode As String = Left(FnTag(), 1)
            Dim RowRec As DataRow
            Select Case StrMode
                Case "N"
                    If Not blnKeyFilled Then Return FnRefuse("Enter the key fields")
                    If FnFindRow("L") IsNot Nothing OrElse FnFindRow("U") IsNot Nothing Then Return FnRefuse("Record already exists")
                    Return "-1"
                Case "M", "V"
                    RowRec = FnFindRow("L")
                    If RowRec Is Nothing Then Return FnRefuse("Record not found")
                    If StrMode = "M" AndAlso FnFindRow("U") IsNot Nothing Then Return FnRefuse("Record has a change pending approval")
                Case "G"
                    RowRec = FnFindRow("F")
                    If RowRec Is Nothing Then Return FnRefuse("No draft found for this key")
                Case "H"
                    RowRec = FnFindRow("H")
                    If RowRec Is Nothing Then Return FnRefuse("No history found for this key")
                Case "U"
                    RowRec = FnFindPending()
                    If RowRec Is Nothing Then Return FnRefuse("No unauthorised change found for this key")
                Case Else
                    Return "-1"
            End Select
            ProcLoadData(RowRec)
            ProcSetStatus(RowRec)
            Return "-1"
        End Function

        ''' <summary>Last letter of the tag: F draft, C confirm (first letter the mode), A approve, R reject.</summary>
        Private Function FnSave() As String
            Dim StrTag As String = FnTag()
            Select Case Right(StrTag, 1)
                Case "F"
                    If Not blnKeyFilled Then Return FnRefuse("Enter the key fields")
                    ProcExec("DELETE FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 AND State = 'F'", FnFamily(), StrRecKey)
                    ProcInsert("F", "", FnDataXml())
                    ProcSetStatus(FnFindRow("F"))
                    Return FnDone("Draft saved")
                Case "C"
                    Return FnConfirm(Left(StrTag, 1))
                Case "A", "R"
                    Return FnAuthorise(Right(StrTag, 1) = "A")
                Case Else
                    Return "-1"
            End Select
        End Function

        ''' <summary>The maker's change waits as the pending version until a checker approves it.</summary>
        Protected Function FnConfirm(ByVal StrMode As String) As String
            If Not blnKeyFilled Then Return FnRefuse("Enter the key fields")
            Dim RowLive As DataRow = FnFindRow("L")
            Dim RowPend As DataRow = FnFindRow("U")
            If StrMode = "U" Then
                If RowPend Is Nothing Then Return FnRefuse("No unauthorised change found for this key")
                ProcExec("UPDATE OM_REC SET DataXml = @p1, Maker = @p2, MakerTs = @p3 WHERE RecId = @p0", RowPend("RecId"), FnDataXml(), FnRtnColValue("evUsrId"), FnNow())
            Else
                If RowPend IsNot Nothing Then Return FnRefuse("Record has a change pending approval")
                Dim StrPendOp As String = "M"
                If StrMode = "N" Then
                    If RowLive IsNot Nothing Then Return FnRefuse("Record already exists")
                    StrPendOp = "N"
                ElseIf StrMode = "G" Then
                    If RowLive Is Nothing Then StrPendOp = "N"
                ElseIf RowLive Is Nothing Then
                    Return FnRefuse("Record not found")
                End If
                ProcInsert("U", StrPendOp, FnDataXml(RowLive))
            End If
            ProcExec("DELETE FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 AND State = 'F'", FnFamily(), StrRecKey)
            ProcSetStatus(FnFindRow("U"))
            Return FnDone("Record saved and sent for approval")
        End Function

        ''' <summary>Approve: the live version goes to history and the pending one becomes live (a delete leaves
        ''' none live). Reject: the pending version is set aside. Never by the user who made the change.</summary>
        Private Function FnAuthorise(ByVal blnApprove As Boolean) As String
            Dim RowPend As DataRow = FnFindPending()
            If RowPend Is Nothing Then Return FnRefuse("No unauthorised change found for this key")
            If String.Equals(CStr(RowPend("Maker")), FnRtnColValue("evUsrId"), StringComparison.OrdinalIgnoreCase) Then
                Return FnRefuse("A change can not be approved or rejected by the user who made it")
            End If
            Dim StrNewState As String = "R"
            If blnApprove Then
                StrNewState = IIf(CStr(RowPend("PendOp")) = "D", "H", "L")
                ProcExec("UPDATE OM_REC SET State = 'H' WHERE Family = @p0 AND RecKey = @p1 AND State = 'L'", FnFamily(), RowPend("RecKey"))
            End If
            ProcExec("UPDATE OM_REC SET State = @p1, Checker = @p2, CheckerTs = @p3 WHERE RecId = @p0", RowPend("RecId"), StrNewState, FnRtnColValue("evUsrId"), FnNow())
            ProcLoadData(RowPend)
            ProcSetStatus(FnQuery("SELECT * FROM OM_REC WHERE RecId = @p0", RowPend("RecId")).Rows(0))
            Return FnDone(IIf(blnApprove, "Change approved", "Change rejected"))
        End Function

        ''' <summary>A delete waits for approval as a pending version holding the live data.</summary>
        Private Function FnDelete() As String
            Dim RowLive As DataRow = FnFindRow("L")
            If RowLive Is Nothing Then Return FnRefuse("Record not found")
            If FnFindRow("U") IsNot Nothing Then Return FnRefuse("Record has a change pending approval")
            ProcInsert("U", "D", CStr(RowLive("DataXml")))
            ProcLoadData(RowLive)
            ProcSetStatus(FnFindRow("U"))
            Return FnDone("Delete sent for approval")
        End Function

#End Region

#Region " Request and reply "

        Protected Function FnTag() As String
            Return FnRtnColValue("evOprtnTag").Trim.ToUpper
        End Function

        Protected Overridable Function FnFamily() As String
            Return Me.GetType().Name
        End Function

        ''' <summary>The key is the values of the key fields found in the request (a child page takes an empty
        ''' one from its parent's data set).</summary>
        Private Sub ProcReadKey()
            Dim LstValues As New List(Of String)
            Dim dsParent As DataSet = Nothing
            For Each StrFld As String In StrKeyFlds
                Dim StrValue As String = FnField(dsFlds, StrFld)
                If String.IsNullOrEmpty(StrValue) AndAlso Not String.IsNullOrEmpty(ParentXML) Then
                    If dsParent Is Nothing Then
                        dsParent = New DataSet
                        dsParent.ReadXml(New System.IO.StringReader(ParentXML))
                    End If
                    If Not String.IsNullOrEmpty(FnField(dsParent, StrFld)) Then StrValue = FnField(dsParent, StrFld)
                End If
                If StrValue IsNot Nothing Then LstValues.Add(StrValue)
            Next
            StrRecKey = String.Join("|", LstValues)
            blnKeyFilled = LstValues.Count > 0 AndAlso Not LstValues.Contains("")
        End Sub

        ''' <summary>Value of a column in row 0 of the first data table that has it; Nothing when none has.</summary>
        Protected Function FnField(ByVal dsData As DataSet, ByVal StrCol As String) As String
            For Each Tbl As DataTable In dsData.Tables
                If Tbl.TableName <> "TBLCONTROLDEF" AndAlso Tbl.TableName <> "TBLOMTASK" AndAlso Tbl.Columns.Contains(StrCol) AndAlso Tbl.Rows.Count > 0 Then
                    Return FnCell(Tbl, StrCol)
                End If
            Next
            Return Nothing
        End Function

        Protected Function FnCell(ByVal Tbl As DataTable, ByVal StrCol As String) As String
            Dim ObjValue As Object = Tbl.Rows(0)(StrCol)
            If IsDBNull(ObjValue) Then Return ""
            Return CStr(ObjValue).Trim
        End Function

        ''' <summary>The page's tables except the control tables, with their schema.</summary>
        ''' <remarks>A change of a live record keeps the columns of the live version that this page doesn't carry
        ''' (another screen of the same record keeps them, as the mobile number update does the customer's).</remarks>
        Private Function FnDataXml(Optional ByVal RowLive As DataRow = Nothing) As String
            Dim dsData As DataSet = dsFlds.Copy()
            If dsData.Tables.Contains("TBLCONTROLDEF") Then dsData.Tables.Remove("TBLCONTROLDEF")
            If dsData.Tables.Contains("TBLOMTASK") Then dsData.Tables.Remove("TBLOMTASK")
            If RowLive IsNot Nothing Then
                Dim dsLive As New DataSet
                dsLive.ReadXml(New System.IO.StringReader(CStr(RowLive("DataXml"))), XmlReadMode.ReadSchema)
                For Each TblLive As DataTable In dsLive.Tables
                    If dsData.Tables.Contains(TblLive.TableName) AndAlso TblLive.Rows.Count > 0 AndAlso dsData.Tables(TblLive.TableName).Rows.Count > 0 Then
                        For Each Col As DataColumn In TblLive.Columns
                            If Not dsData.Tables(TblLive.TableName).Columns.Contains(Col.ColumnName) Then
                                dsData.Tables(TblLive.TableName).Columns.Add(Col.ColumnName, Col.DataType)
                                dsData.Tables(TblLive.TableName).Rows(0)(Col.ColumnName) = TblLive.Rows(0)(Col)
                            End If
                        Next
                    End If
                Next
            End If
            Using Wrt As New System.IO.StringWriter
                dsData.WriteXml(Wrt, XmlWriteMode.WriteSchema)
                Return Wrt.ToString
            End Using
        End Function

        ''' <summary>Puts a stored version's values into row 0 of the request's tables of the same names.</summary>
        Protected Sub ProcLoadData(ByVal RowRec As DataRow)
            Dim dsData As New DataSet
            dsData.ReadXml(New System.IO.StringReader(CStr(RowRec("DataXml"))), XmlReadMode.ReadSchema)
            For Each TblData As DataTable In dsData.Tables
                If dsFlds.Tables.Contains(TblData.TableName) AndAlso TblData.Rows.Count > 0 Then
                    Dim Tbl As DataTable = dsFlds.Tables(TblData.TableName)
                    If Tbl.Rows.Count = 0 Then Tbl.Rows.Add(Tbl.NewRow)
                    For Each Col As DataColumn In TblData.Columns
                        If Tbl.Columns.Contains(Col.ColumnName) Then
                            Dim ObjValue As Object = TblData.Rows(0)(Col)
                            If Tbl.Columns(Col.ColumnName).DataType IsNot GetType(String) AndAlso "".Equals(ObjValue) Then ObjValue = DBNull.Value
                            Tbl.Rows(0)(Col.ColumnName) = ObjValue
                        End If
                    Next
                End If
            Next
        End Sub

        ''' <summary>Status entity variables and HDU_PK_ID from the version the reply is about.</summary>
        Private Sub ProcSetStatus(ByVal RowRec As DataRow)
            Dim StrState As String = CStr(RowRec("State"))
            FnChangeColValues("evRecStatus", Choose(InStr("LUFHR", StrState), "Authorised", "Unauthorised", "Draft", "History", "Rejected"))
            FnChangeColValues("evModifiedBy", CStr(RowRec("Maker")))
            FnChangeColValues("evModifiedDate", CStr(RowRec("MakerTs")))
            FnChangeColValues("evRecModifiedStatus", IIf(FnFindRow("U", CStr(RowRec("RecKey"))) Is Nothing, "", "Y"))
            If dsFlds.Tables.Contains("TBLCONTROLDEF") AndAlso dsFlds.Tables("TBLCONTROLDEF").Columns.Contains("HDU_PK_ID") Then
                If dsFlds.Tables("TBLCONTROLDEF").Rows.Count = 0 Then dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
                dsFlds.Tables("TBLCONTROLDEF").Rows(0)("HDU_PK_ID") = CStr(RowRec("RecId"))
            End If
        End Sub

        Protected Function FnRtnColValue(ByVal ItemName As String) As String
            For Each ColnItem As Collection In ColnEntVar
                If ColnItem IsNot Nothing AndAlso ColnItem.Item("NAME") = ItemName Then Return CStr(ColnItem.Item("INNERTEXT"))
            Next
            Return ""
        End Function

        Protected Sub FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String)
            For Each ColnItem As Collection In ColnEntVar
                If ColnItem IsNot Nothing AndAlso ColnItem.Item("NAME") = ItemName Then
                    ColnItem.Remove("INNERTEXT")
                    ColnItem.Add(ItemValue, "INNERTEXT")
                End If
            Next
        End Sub

        Protected Function FnDone(ByVal StrText As String) As String
            StrErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "P001", "Process", StrText, "")
            Return "-1"
        End Function

        ''' <summary>The texts go into client script inside single quotes: no apostrophes, one line.</summary>
        Protected Function FnRefuse(ByVal StrText As String) As String
            StrText = StrText.Replace("'", "").Replace(vbCr, " ").Replace(vbLf, " ")
            StrErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "V001", "Validations", StrText, "")
            Return "0"
        End Function

#End Region

#Region " Records "

        Private Function FnNow() As String
            Return Format(Now, "dd/MM/yyyy HH:mm:ss")
        End Function

        ''' <summary>The newest version of this record (or of StrKey) in the given state.</summary>
        Protected Function FnFindRow(ByVal StrState As String, Optional ByVal StrKey As String = Nothing) As DataRow
            Dim Tbl As DataTable = FnQuery("SELECT * FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 AND State = @p2 ORDER BY RecId DESC LIMIT 1", FnFamily(), If(StrKey, StrRecKey), StrState)
            If Tbl.Rows.Count = 0 Then Return Nothing
            Return Tbl.Rows(0)
        End Function

        ''' <summary>The live record of a screen family (OM class name) whose data holds StrValue in column StrCol
        ''' (an account looked up by its id on a transaction screen); Nothing when none does.</summary>
        Protected Function FnFindLive(ByVal StrFamily As String, ByVal StrCol As String, ByVal StrValue As String) As DataRow
            Dim Tbl As DataTable = FnQuery("SELECT * FROM OM_REC WHERE Family = @p0 AND State = 'L' AND DataXml LIKE @p1 ORDER BY RecId DESC LIMIT 1",
                                           StrFamily, "%<" & StrCol & ">" & System.Security.SecurityElement.Escape(StrValue) & "</" & StrCol & ">%")
            If Tbl.Rows.Count = 0 Then Return Nothing
            Return Tbl.Rows(0)
        End Function

        ''' <summary>The pending version the page works on (TBLCONTROLDEF.HDU_PK_ID), else the one of the key.</summary>
        Private Function FnFindPending() As DataRow
            Dim LngId As Long
            If dsFlds.Tables.Contains("TBLCONTROLDEF") AndAlso dsFlds.Tables("TBLCONTROLDEF").Columns.Contains("HDU_PK_ID") AndAlso dsFlds.Tables("TBLCONTROLDEF").Rows.Count > 0 _
                AndAlso Long.TryParse(FnCell(dsFlds.Tables("TBLCONTROLDEF"), "HDU_PK_ID"), LngId) Then
                Dim Tbl As DataTable = FnQuery("SELECT * FROM OM_REC WHERE RecId = @p0 AND Family = @p1 AND State = 'U'", LngId, FnFamily())
                If Tbl.Rows.Count > 0 Then Return Tbl.Rows(0)
            End If
            Return FnFindRow("U")
        End Function

        Private Sub ProcInsert(ByVal StrState As String, ByVal StrPendOp As String, ByVal StrDataXml As String)
            ProcExec("INSERT INTO OM_REC (Family, RecKey, State, PendOp, DataXml, MnuId, ScrId, BrId, Maker, MakerTs) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)",
                   FnFamily(), StrRecKey, StrState, StrPendOp, StrDataXml, FnRtnColValue("evMnuId"), FnRtnColValue("evScrId"), FnRtnColValue("evBrId"), FnRtnColValue("evUsrId"), FnNow())
        End Sub

        Protected Function FnQuery(ByVal StrSql As String, ByVal ParamArray Args() As Object) As DataTable
            Return OMDatabase.FnQuery(StrSql, Args)
        End Function

        Protected Sub ProcExec(ByVal StrSql As String, ByVal ParamArray Args() As Object)
            Using Con As Mono.Data.Sqlite.SqliteConnection = OMDatabase.Open()
                Using Cmd As Mono.Data.Sqlite.SqliteCommand = FnCommand(Con, StrSql, Args)
                    Cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Private Function FnCommand(ByVal Con As Mono.Data.Sqlite.SqliteConnection, ByVal StrSql As String, ByVal Args() As Object) As Mono.Data.Sqlite.SqliteCommand
            Dim Cmd As New Mono.Data.Sqlite.SqliteCommand(StrSql, Con)
            For IntI As Integer = 0 To Args.Length - 1
                Cmd.Parameters.AddWithValue("@p" & IntI, Args(IntI))
            Next
            Return Cmd
        End Function

#End Region

    End Class

End Namespace
