Option Strict On
Option Explicit On


Partial Public Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    
End Class
