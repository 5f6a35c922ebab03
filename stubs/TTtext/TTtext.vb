' Stands in for the web control library TTtext: the text, number and amount box of the pages.
Namespace TTtext.FRW
    Public Class TTtext
        Inherits System.Web.UI.WebControls.TextBox

        'The Text as a number (thousands separators allowed); 0 when it is blank or not a number.
        Public ReadOnly Property NumericValue As Double
            Get
                Dim DblValue As Double
                If Double.TryParse(Text, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, DblValue) Then Return DblValue
                If Double.TryParse(Text, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, DblValue) Then Return DblValue
                Return 0
            End Get
        End Property

        'A postback the box starts itself (its change, or script firing it) raises TextChanged.
        Protected Overrides Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As System.Collections.Specialized.NameValueCollection) As Boolean
            Return MyBase.LoadPostData(postDataKey, postCollection) Or (AutoPostBack AndAlso postCollection("__EVENTTARGET") = UniqueID)
        End Function
    End Class
End Namespace
