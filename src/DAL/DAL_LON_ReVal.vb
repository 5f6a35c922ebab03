Namespace DAL_CustInfo

    Public Class DAL_LON_ReVal
    End Class

End Namespace
