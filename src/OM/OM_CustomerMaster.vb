Namespace OM_CustInfo

    ''' <summary>
    ''' The customer (key BrId, CusID) of the customer master pages, the mobile number update and the
    ''' reconciliation. The constitution code and the customer type are values of one list (CUSTYPE):
    ''' either fills the other and the code's description. upt sends the live customer with the new
    ''' mobile number (MobNo) for approval, as a modify.
    ''' </summary>
    Public Class OM_CustomerMaster
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrId", "CusID")
        End Sub

        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            Select Case CtlName
                Case "TXTConstCode"
                    Return FnSetConstitution(FnField(dsFlds, "ConstCode"))
                Case "CBOCustomerType"
                    Return FnSetConstitution(FnField(dsFlds, "CustomerType"))
                Case "upt"
                    Dim StrMobNo As String = FnField(dsFlds, "MobNo")
                    If String.IsNullOrEmpty(StrMobNo) Then Return FnRefuse("Enter the mobile number")
                    Dim RowLive As DataRow = FnFindRow("L")
                    If RowLive Is Nothing Then Return FnRefuse("Record not found")
                    ProcLoadData(RowLive)
                    ProcSetField("MobNo", StrMobNo)
                    Return FnConfirm("M")
            End Select
            Return "-1"
        End Function

        ''' <summary>An empty code clears the constitution; a code not in the list is refused.</summary>
        Private Function FnSetConstitution(ByVal StrCode As String) As String
            Dim StrText As String = ""
            If Not String.IsNullOrEmpty(StrCode) Then
                Dim dtItem As DataTable = FnQuery("SELECT Text FROM OM_LIST WHERE Purpose = 'CUSTYPE' AND Value = @p0", StrCode)
                If dtItem.Rows.Count = 0 Then
                    ProcSetField("DConstCode", "")
                    Return FnRefuse("Constitution code " & StrCode & " not found")
                End If
                StrText = CStr(dtItem.Rows(0)("Text"))
            End If
            ProcSetField("ConstCode", StrCode)
            ProcSetField("CustomerType", StrCode)
            ProcSetField("DConstCode", StrText)
            Return "-1"
        End Function

        Private Sub ProcSetField(ByVal StrCol As String, ByVal StrValue As String)
            For Each Tbl As DataTable In dsFlds.Tables
                If Tbl.Columns.Contains(StrCol) AndAlso Tbl.Rows.Count > 0 Then Tbl.Rows(0)(StrCol) = StrValue
            Next
        End Sub

    End Class

End Namespace
