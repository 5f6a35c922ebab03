Namespace OM_CustInfo

    Public Class OM_MasterEntryForInvestment
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("AcctID")
        End Sub

        ''' <summary>
        ''' Interest parameters of the investment: simple interest at the rate of interest on the amount
        ''' invested from the date of issue to the date of maturity, as a data set (table PARAMETER: ROI,
        ''' PeriodInDays, InterestAmt, MaturityValue) in intparameters.
        ''' </summary>
        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            If CtlName <> "BTNInterestParameters" Then Return "-1"
            Dim DtIssue, DtMaturity As Date
            Dim DblAmount As Double = Val(FnField(dsFlds, "AmtOfInvestment"))
            Dim DblRate As Double = Val(FnField(dsFlds, "ROI"))
            If DblAmount <= 0 OrElse DblRate <= 0 _
                OrElse Not Date.TryParseExact(FnField(dsFlds, "DateOfIssue"), Global_asax.DateFormat, Nothing, Globalization.DateTimeStyles.None, DtIssue) _
                OrElse Not Date.TryParseExact(FnField(dsFlds, "DateOfMaturity"), Global_asax.DateFormat, Nothing, Globalization.DateTimeStyles.None, DtMaturity) _
                OrElse DtMaturity <= DtIssue Then
                Return FnRefuse("Enter the amount of investment, the rate of interest and a date of maturity after the date of issue")
            End If
            Dim IntDays As Integer = (DtMaturity - DtIssue).Days
            Dim DblInterest As Double = Math.Round(DblAmount * DblRate / 100 * IntDays / 365, 2)
            Dim dsParam As New DataSet("INTPARAMETERS")
            Dim TblParam As DataTable = dsParam.Tables.Add("PARAMETER")
            For Each StrCol As String In New String() {"ROI", "PeriodInDays", "InterestAmt", "MaturityValue"}
                TblParam.Columns.Add(StrCol)
            Next
            TblParam.Rows.Add(DblRate, IntDays, DblInterest, DblAmount + DblInterest)
            dsFlds.Tables("TBLCONTROL").Rows(0)("intparameters") = dsParam.GetXml()
            Return "-1"
        End Function

    End Class

End Namespace
