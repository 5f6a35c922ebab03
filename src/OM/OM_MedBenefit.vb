Namespace OM_CustInfo

    Public Class OM_MedBenefit
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BranchID", "EmpNo", "EmpTyp")
        End Sub

    End Class

End Namespace
