Namespace OM_CustInfo

    ''' <summary>
    ''' The creation screen of the refinance master: its records are those of the master screen, which its
    ''' view (V) opens.
    ''' </summary>
    Public Class OM_RefinanceMstCrtn
        Inherits OM_RefinanceMst

        Protected Overrides Function FnFamily() As String
            Return "OM_RefinanceMst"
        End Function

    End Class

End Namespace
