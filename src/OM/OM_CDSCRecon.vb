Namespace OM_CustInfo

    Public Class OM_CDSCRecon
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrId")
        End Sub

    End Class

End Namespace
