Imports System.Xml

Partial Public Class UL_Cus_OthBnkAcct_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Sets every caption label on the page. For each label, the resource key suffix matches the
    ''' third argument, so renaming one means renaming both.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim MenuId As String
            ' This menu id prefixes every resource key below, so a wrong hidden value changes
            ' every caption's lookup at once.
            MenuId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            ' Keys are the menu id, an underscore and a suffix; a menu id of S reads
            ' S_PGCaption in the language held in strlang.
            Me.LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Other Bank Account", "PGCaption", objTdll.FNReadResource(MenuId & "_PGCaption", strlang, "CAPTION"))
            Me.LTXTCusId.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusId", objTdll.FNReadResource(MenuId & "_CusId", strlang, "CAPTION"))
            Me.LVLBBnkName.Text = FnAsgnCaptn(xmlDoc, "Bank Name", "BnkName", objTdll.FNReadResource(MenuId & "_BnkName", strlang, "CAPTION"))
            Me.LVLBBnkBranch.Text = FnAsgnCaptn(xmlDoc, "Bank Branch", "BnkBranch", objTdll.FNReadResource(MenuId & "_BnkBranch", strlang, "CAPTION"))
            Me.LVLBStDate.Text = FnAsgnCaptn(xmlDoc, "Start Date", "StDate", objTdll.FNReadResource(MenuId & "_StDate", strlang, "CAPTION"))
            Me.LVLBPrimaryAcct.Text = FnAsgnCaptn(xmlDoc, "Is Primary Account", "PrimaryAcct", objTdll.FNReadResource(MenuId & "_PrimaryAcct", strlang, "CAPTION"))
            Me.LVLBAcctType.Text = FnAsgnCaptn(xmlDoc, "Account Type", "AcctType", objTdll.FNReadResource(MenuId & "_AcctType", strlang, "CAPTION"))
            Me.LVLBAcctNo.Text = FnAsgnCaptn(xmlDoc, "Account Number", "AcctNo", objTdll.FNReadResource(MenuId & "_AcctNo", strlang, "CAPTION"))
            Me.LTXTBrId.Text = FnAsgnCaptn(xmlDoc, "Branch Id", "BrId", objTdll.FNReadResource(MenuId & "_BrId", strlang, "CAPTION"))
        Catch
            ' A failure in any lookup stops the remaining captions from being set and passes to
            ' the caller. Labels set before it keep their new text.
            Throw
        Finally
        End Try
    End Sub

End Class
