Namespace DAL_CustInfo

    Public Class DAL_Enquire
        Inherits WELNONO.OMCore.DALUpload
    End Class

End Namespace
