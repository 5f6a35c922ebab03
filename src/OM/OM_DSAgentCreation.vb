Namespace OM_Loans

    Public Class OM_DSAgentCreation
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "AgentID", "Category")
        End Sub

    End Class

End Namespace
