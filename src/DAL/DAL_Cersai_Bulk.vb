Namespace DAL_CustInfo

    ''' <summary>Required in each row: the account (both of the screen's sheet forms have it).</summary>
    Public Class DAL_Cersai_Bulk
        Inherits WELNONO.OMCore.DALUpload

        Public Sub New()
            MyBase.New("AcctID")
        End Sub

    End Class

End Namespace
