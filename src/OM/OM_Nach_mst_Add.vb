Namespace OM_Loans

    Public Class OM_Nach_mst_Add
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "AcctID", "Uniqueid")
        End Sub

    End Class

End Namespace
