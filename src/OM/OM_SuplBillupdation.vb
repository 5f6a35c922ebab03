Namespace OM_CustInfo

    ''' <summary>A supplementary bill: kept apart from the bills, with their keys and first load.</summary>
    Public Class OM_SuplBillupdation
        Inherits OM_Billupdation
    End Class

End Namespace
