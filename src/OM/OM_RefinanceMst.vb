Namespace OM_CustInfo

    Public Class OM_RefinanceMst
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("RefiID", "EId")
        End Sub

    End Class

End Namespace
