Namespace OM_Loans

    Public Class OM_FAMVechinsur
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "AssetID")
        End Sub

    End Class

End Namespace
