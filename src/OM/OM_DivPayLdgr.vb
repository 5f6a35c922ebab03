Namespace OM_CustInfo

    Public Class OM_DivPayLdgr
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("ForIDH", "BusnDt")
        End Sub

    End Class

End Namespace
