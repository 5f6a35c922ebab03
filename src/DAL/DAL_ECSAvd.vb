Namespace DAL_CustInfo

    ''' <summary>Required in each row: the consumer code, branch, customer name and amount.</summary>
    Public Class DAL_ECSAvd
        Inherits WELNONO.OMCore.DALUpload

        Public Sub New()
            MyBase.New("Consumercode", "Branch", "CustomerName", "Amount")
        End Sub

    End Class

End Namespace
