Namespace OM_CustInfo

    Public Class OM_BuyingEntry
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("AcctID")
        End Sub

        ''' <summary>
        ''' The STT entered completes the cost of the units bought: the total value is quantity times
        ''' NAV price plus brokerage and STT, the net rate that total a unit.
        ''' </summary>
        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            If CtlName <> "TXTStt" Then Return "-1"
            Dim DblQuantity As Double = Val(FnField(dsFlds, "Quantity"))
            If DblQuantity <= 0 Then Return FnRefuse("Enter the quantity before the STT")
            Dim DblTotal As Double = DblQuantity * Val(FnField(dsFlds, "NAVPrice")) + Val(FnField(dsFlds, "Brokerageamt")) + Val(FnField(dsFlds, "Stt"))
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("TotalValue") = Format(DblTotal, "0.00")
                .Item("NetRate") = Math.Round(DblTotal / DblQuantity, 4)
            End With
            Return "-1"
        End Function

    End Class

End Namespace
