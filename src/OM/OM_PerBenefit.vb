Namespace OM_CustInfo

    Public Class OM_PerBenefit
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BranchID", "EmpType", "EmpNo", "PerBenefitId")
        End Sub

    End Class

End Namespace
