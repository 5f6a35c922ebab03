Namespace DAL_CustInfo

    ''' <summary>Required in each row: the consumer reference, account holder, UMRN and mandate status (the serial number may be left out).</summary>
    Public Class DAL_Nach_umnrno
        Inherits WELNONO.OMCore.DALUpload

        Public Sub New()
            MyBase.New("ConsumerReferenceNumber", "AccountHolderName", "UMNRno", "MandateStatus")
        End Sub

    End Class

End Namespace
