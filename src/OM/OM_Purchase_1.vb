Namespace OM_CustInfo

    Public Class OM_Purchase_1
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "PrdID", "AccountID")
        End Sub

        ''' <summary>Its records are the purchase's (OM_Purchase): an approved depreciation is the asset's provision.</summary>
        Protected Overrides Function FnFamily() As String
            Return "OM_Purchase"
        End Function

        ''' <summary>Depreciation button: the asset is the approved purchase of the same branch, product and
        ''' account; its details are shown and the provision for depreciation becomes its approved provision
        ''' plus the depreciation typed.</summary>
        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            If CtlName <> "BTNDepreciation" Then Return "-1"
            Dim RowPurchase As DataRow = FnFindRow("L")
            If RowPurchase Is Nothing Then Return FnRefuse("No approved purchase found for this account")
            Dim DblDepre As Double
            If Not Double.TryParse(FnField(dsFlds, "DEPRE"), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, DblDepre) OrElse DblDepre <= 0 Then
                Return FnRefuse("Enter the depreciation as an amount above zero")
            End If
            Dim StrDepre As String = FnField(dsFlds, "DEPRE")
            ProcLoadData(RowPurchase)
            Dim DblProvision As Double
            Double.TryParse(FnField(dsFlds, "ProvForDepre"), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, DblProvision)
            dsFlds.Tables("TBLCONTROL").Rows(0)("DEPRE") = StrDepre
            dsFlds.Tables("TBLCONTROL").Rows(0)("ProvForDepre") = (DblProvision + DblDepre).ToString(Globalization.CultureInfo.InvariantCulture)
            Return "-1"
        End Function

    End Class

End Namespace
