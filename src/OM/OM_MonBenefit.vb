Namespace OM_CustInfo

    Public Class OM_MonBenefit
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BranchID", "EmpNo", "BenefitID")
        End Sub

    End Class

End Namespace
