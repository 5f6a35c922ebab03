Namespace OM_CustInfo

    Public Class OM_BranchDetl
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID")
        End Sub

    End Class

End Namespace
