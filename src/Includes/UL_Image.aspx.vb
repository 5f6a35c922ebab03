''' <summary>
''' The customer's image window, opened by the Image button of the customer master after it put
''' Purpose "CUS" and the customer's key (branch|customer id) into the session as ID.
''' </summary>
Public Class UL_Image
    Inherits UL_ImageDetl_Add

    Protected Overrides Function FnImgKeys() As String()
        Dim StrKey() As String = Split(CStr(Session("ID")) & "|", "|")
        Return New String() {CStr(Session("Purpose")), StrKey(0), "", "", StrKey(1)}
    End Function

End Class
