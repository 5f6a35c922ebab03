' Stands in for the web control library TTDateWeb: the date box of the pages. Its input is the
' child TextBox "TEXT", so the browser sees it as <id>_TEXT, the name the pages focus and label.
Namespace TTDateWeb.TTControl
    Public Class TTDateWeb
        Inherits System.Web.UI.WebControls.CompositeControl

        Private txtDate As System.Web.UI.WebControls.TextBox

        'Raised on a postback that brings another date than the box held.
        Public Event TextChanged As EventHandler

        'The date as the page writes it (Global_asax.DateFormat).
        Public Property Text As String
            Get
                EnsureChildControls()
                Return txtDate.Text
            End Get
            Set(ByVal value As String)
                EnsureChildControls()
                txtDate.Text = value
            End Set
        End Property

        Public Overrides Property Enabled As Boolean
            Get
                Return MyBase.Enabled
            End Get
            Set(ByVal value As Boolean)
                MyBase.Enabled = value
                EnsureChildControls()
                txtDate.Enabled = value
            End Set
        End Property

        Protected Overrides Sub CreateChildControls()
            Controls.Clear()
            txtDate = New System.Web.UI.WebControls.TextBox
            txtDate.ID = "TEXT"
            AddHandler txtDate.TextChanged, Sub(sender As Object, e As EventArgs) RaiseEvent TextChanged(Me, e)
            Controls.Add(txtDate)
        End Sub
    End Class
End Namespace
