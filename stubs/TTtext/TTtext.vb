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
    End Class
End Namespace
