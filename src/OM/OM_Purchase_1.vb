Namespace OM_CustInfo

    Public Class OM_Purchase_1
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "PrdID", "AccountID")
        End Sub

        ''' <summary>Depreciation button: the asset is the approved purchase of the same branch, product and
        ''' account (OM_Purchase); its details are shown and the provision for depreciation becomes the last
        ''' approved provision (of this screen's record, else of the purchase) plus the depreciation typed.</summary>
        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            If CtlName <> "BTNDepreciation" Then Return "-1"
            Dim StrKey As String = String.Join("|", FnField(dsFlds, "BrID"), FnField(dsFlds, "PrdID"), FnField(dsFlds, "AccountID"))
            Dim TblPurchase As DataTable = FnQuery("SELECT * FROM OM_REC WHERE Family = 'OM_Purchase' AND RecKey = @p0 AND State = 'L'", StrKey)
            If TblPurchase.Rows.Count = 0 Then Return FnRefuse("No approved purchase found for this account")
            Dim DblDepre As Double
            If Not Double.TryParse(FnField(dsFlds, "DEPRE"), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, DblDepre) OrElse DblDepre <= 0 Then
                Return FnRefuse("Enter the depreciation as an amount above zero")
            End If
            Dim StrDepre As String = FnField(dsFlds, "DEPRE")
            ProcLoadData(TblPurchase.Rows(0))
            Dim RowLast As DataRow = FnFindRow("L")
            If RowLast IsNot Nothing Then ProcLoadData(RowLast)
            Dim DblProvision As Double
            Double.TryParse(FnField(dsFlds, "ProvForDepre"), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, DblProvision)
            dsFlds.Tables("TBLCONTROL").Rows(0)("DEPRE") = StrDepre
            dsFlds.Tables("TBLCONTROL").Rows(0)("ProvForDepre") = (DblProvision + DblDepre).ToString(Globalization.CultureInfo.InvariantCulture)
            Return "-1"
        End Function

    End Class

End Namespace
