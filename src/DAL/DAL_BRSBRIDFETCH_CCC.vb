Namespace DAL_CustInfo

    Public Class DAL_BRSBRIDFETCH_CCC
        Inherits WELNONO.OMCore.DALUpload
    End Class

End Namespace
