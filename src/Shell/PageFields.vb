''' <summary>
''' A screen's fields as a map, a row (table, column, control) for each column of its data set: the control
''' (text box, date box, drop-down or hidden input) shows the column, Nothing where no control does. The
''' data set has one row a table, as the pages' own data sets have.
''' </summary>
Public NotInheritable Class PageFields

    Private Sub New()
    End Sub

    Public Shared Function FnNewDataset(ByVal Flds(,) As Object) As DataSet
        Dim dsNew As New DataSet("DETAIL")
        For IntFld As Integer = 0 To Flds.GetUpperBound(0)
            If Not dsNew.Tables.Contains(Flds(IntFld, 0)) Then dsNew.Tables.Add(Flds(IntFld, 0))
            dsNew.Tables(Flds(IntFld, 0)).Columns.Add(Flds(IntFld, 1), GetType(String))
        Next
        For Each Tbl As DataTable In dsNew.Tables
            Tbl.Rows.Add(Tbl.NewRow())
        Next
        Return dsNew
    End Function

    ''' <summary>Row 0 of the table, added when the table has none.</summary>
    Public Shared Function FnRow(ByVal dsFlds As DataSet, ByVal StrTable As String) As DataRow
        If dsFlds.Tables(StrTable).Rows.Count = 0 Then dsFlds.Tables(StrTable).Rows.Add(dsFlds.Tables(StrTable).NewRow())
        Return dsFlds.Tables(StrTable).Rows(0)
    End Function

    Public Shared Sub ProcToDataset(ByVal dsFlds As DataSet, ByVal Flds(,) As Object)
        For IntFld As Integer = 0 To Flds.GetUpperBound(0)
            If Flds(IntFld, 2) IsNot Nothing Then FnRow(dsFlds, Flds(IntFld, 0))(Flds(IntFld, 1)) = FnCtlValue(Flds(IntFld, 2))
        Next
    End Sub

    Public Shared Sub ProcFromDataset(ByVal dsFlds As DataSet, ByVal Flds(,) As Object)
        For IntFld As Integer = 0 To Flds.GetUpperBound(0)
            If Flds(IntFld, 2) IsNot Nothing Then ProcSetCtlValue(Flds(IntFld, 2), Trim(FnRow(dsFlds, Flds(IntFld, 0))(Flds(IntFld, 1)).ToString))
        Next
    End Sub

    Public Shared Sub ProcClearDataset(ByVal dsFlds As DataSet, ByVal Flds(,) As Object)
        For IntFld As Integer = 0 To Flds.GetUpperBound(0)
            FnRow(dsFlds, Flds(IntFld, 0))(Flds(IntFld, 1)) = ""
        Next
    End Sub

    Public Shared Function FnCtlValue(ByVal Ctl As Object) As String
        If TypeOf Ctl Is DropDownList Then Return CType(Ctl, DropDownList).SelectedValue
        If TypeOf Ctl Is HtmlInputHidden Then Return CType(Ctl, HtmlInputHidden).Value
        Return Ctl.Text
    End Function

    ''' <summary>A drop-down selects the item of the value (none when it has no such item).</summary>
    Public Shared Sub ProcSetCtlValue(ByVal Ctl As Object, ByVal StrValue As String)
        If TypeOf Ctl Is DropDownList Then
            Dim CboCtl As DropDownList = Ctl
            CboCtl.ClearSelection()
            If CboCtl.Items.FindByValue(StrValue) IsNot Nothing Then CboCtl.Items.FindByValue(StrValue).Selected = True
        ElseIf TypeOf Ctl Is HtmlInputHidden Then
            CType(Ctl, HtmlInputHidden).Value = StrValue
        Else
            Ctl.Text = StrValue
        End If
    End Sub

End Class
