Namespace OM_Loans

    Public Class OM_Servtax_mst_Add
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "AgentID")
        End Sub

    End Class

End Namespace
