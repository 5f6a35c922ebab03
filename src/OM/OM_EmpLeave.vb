Namespace OM_CustInfo

    ''' <summary>
    ''' Leave of an employee. Besides the record, it answers the leave screen's two look-ups from the
    ''' approved records: the employee's master record (date of joining) and the employee's approved
    ''' leave of the same type. A day of leave is earned for every eleven days of service; the days
    ''' of the current eleven are the fraction the screen shows as "/11".
    ''' </summary>
    Public Class OM_EmpLeave
        Inherits WELNONO.OMCore.OMScreen

        Private Const IntDaysForOneDay As Integer = 11
        Private Const IntOccasions As Integer = 3

        Public Sub New()
            MyBase.New("BranchID", "EmpNo", "LeaveID", "LevTyp", "BalDt")
        End Sub

        ''' <summary>The balance as of BalDt: {"-1", data set XML whose row 0 holds the balance days and
        ''' the fraction days, ""}.</summary>
        Public Function FnLvCalculation(ByVal EmpNo As String, ByVal LevTyp As String, ByVal BalDt As String) As String()
            Try
                Dim IntBalance, IntFraction As Integer
                FnBalance(EmpNo, LevTyp, BalDt, IntBalance, IntFraction)
                Return FnAnswer("BALANCE", New String() {"BalDays", "BalFrcDays"}, New Object() {IntBalance, IntFraction})
            Catch Ex As Exception
                Return New String() {"0", "", ""}
            End Try
        End Function

        ''' <summary>Eligibility as of BalDt: row 0 holds "N" when there is no approved employee of that
        ''' number, the date is before the employee joined, or no leave is left; "Y" when the employee's
        ''' approved leave of that type already counts three or more occasions in that year; else "".</summary>
        Public Function FnLvCheck(ByVal EmpNo As String, ByVal LevTyp As String, ByVal BalDt As String) As String()
            Try
                Dim StrFlag As String = ""
                Dim IntBalance, IntFraction As Integer
                Dim DtBal As Date
                If Not FnBalance(EmpNo, LevTyp, BalDt, IntBalance, IntFraction) OrElse IntBalance <= 0 Then
                    StrFlag = "N"
                Else
                    FnDate(BalDt, DtBal)
                    Dim IntCount As Integer = 0
                    For Each DrLeave As DataRow In FnApprovedLeave(EmpNo, LevTyp)
                        Dim DtFrom As Date
                        If FnDate(FnValue(DrLeave, "FrmDt"), DtFrom) AndAlso DtFrom.Year = DtBal.Year AndAlso DtFrom <= DtBal Then IntCount += 1
                    Next
                    If IntCount >= IntOccasions Then StrFlag = "Y"
                End If
                Return FnAnswer("CHECK", New String() {"Eligible"}, New Object() {StrFlag})
            Catch Ex As Exception
                Return New String() {"0", "", ""}
            End Try
        End Function

        ''' <summary>Earned days since joining less the days of approved leave of the type begun by BalDt;
        ''' False when the employee or either date is missing or BalDt is before joining.</summary>
        Private Function FnBalance(ByVal EmpNo As String, ByVal LevTyp As String, ByVal BalDt As String, ByRef IntBalance As Integer, ByRef IntFraction As Integer) As Boolean
            Dim DtBal, DtJoin As Date
            IntBalance = 0
            IntFraction = 0
            Dim RowEmp As DataRow = FnFindLive("OM_EmpMaster", "EmpNo", Trim(EmpNo))
            If RowEmp Is Nothing OrElse Not FnDate(BalDt, DtBal) Then Return False
            Dim dsEmp As New DataSet
            dsEmp.ReadXml(New System.IO.StringReader(CStr(RowEmp("DataXml"))), XmlReadMode.ReadSchema)
            If Not FnDate(FnField(dsEmp, "EmpDOJ"), DtJoin) OrElse DtBal < DtJoin Then Return False
            Dim IntService As Integer = CInt((DtBal - DtJoin).TotalDays) + 1
            Dim IntTaken As Integer = 0
            For Each DrLeave As DataRow In FnApprovedLeave(EmpNo, LevTyp)
                Dim DtFrom, DtTo As Date
                If FnDate(FnValue(DrLeave, "FrmDt"), DtFrom) AndAlso DtFrom <= DtBal Then
                    If FnDate(FnValue(DrLeave, "ToDt"), DtTo) AndAlso DtTo >= DtFrom Then
                        IntTaken += CInt((DtTo - DtFrom).TotalDays) + 1
                    Else
                        IntTaken += 1
                    End If
                End If
            Next
            IntBalance = IntService \ IntDaysForOneDay - IntTaken
            IntFraction = IntService Mod IntDaysForOneDay
            Return True
        End Function

        ''' <summary>The leave rows of the employee's live (approved) leave records of the type.</summary>
        Private Function FnApprovedLeave(ByVal EmpNo As String, ByVal LevTyp As String) As List(Of DataRow)
            Dim LstRows As New List(Of DataRow)
            For Each RowRec As DataRow In FnQuery("SELECT DataXml FROM OM_REC WHERE Family = @p0 AND State = 'L' AND DataXml LIKE @p1",
                                                  FnFamily(), "%<EmpNo>" & System.Security.SecurityElement.Escape(Trim(EmpNo)) & "</EmpNo>%").Rows
                Dim dsLeave As New DataSet
                dsLeave.ReadXml(New System.IO.StringReader(CStr(RowRec("DataXml"))), XmlReadMode.ReadSchema)
                If dsLeave.Tables.Contains("SAM_tEmpLeave") AndAlso dsLeave.Tables("SAM_tEmpLeave").Rows.Count > 0 Then
                    Dim DrLeave As DataRow = dsLeave.Tables("SAM_tEmpLeave").Rows(0)
                    If FnValue(DrLeave, "EmpNo") = Trim(EmpNo) AndAlso FnValue(DrLeave, "LevTyp") = Trim(LevTyp) Then LstRows.Add(DrLeave)
                End If
            Next
            Return LstRows
        End Function

        Private Function FnValue(ByVal DrRow As DataRow, ByVal StrCol As String) As String
            If Not DrRow.Table.Columns.Contains(StrCol) OrElse IsDBNull(DrRow(StrCol)) Then Return ""
            Return CStr(DrRow(StrCol)).Trim
        End Function

        ''' <summary>A date as the pages write it (Global_asax.DateFormat).</summary>
        Private Function FnDate(ByVal StrDate As String, ByRef DtValue As Date) As Boolean
            Return Date.TryParseExact(Trim(StrDate), Global_asax.DateFormat, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, DtValue)
        End Function

        ''' <summary>{"-1", XML of a data set with one table of one row, ""}.</summary>
        Private Function FnAnswer(ByVal StrTable As String, ByVal StrCols() As String, ByVal ObjValues() As Object) As String()
            Dim dsAnswer As New DataSet("LEAVE")
            Dim TblAnswer As DataTable = dsAnswer.Tables.Add(StrTable)
            For Each StrCol As String In StrCols
                TblAnswer.Columns.Add(StrCol, GetType(String))
            Next
            TblAnswer.Rows.Add(ObjValues)
            Return New String() {"-1", dsAnswer.GetXml(), ""}
        End Function

    End Class

End Namespace
