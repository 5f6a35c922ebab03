Namespace OM_Loans

    Public Class OM_UL_InsuranceDet_Add
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrID", "FileNo")
        End Sub

    End Class

End Namespace
