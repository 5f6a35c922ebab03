Namespace CUS.OM

    ''' <summary>
    ''' The directors of a customer (key BrID, CusID). A director id already recorded for a customer
    ''' brings that director's details and marks it existing (Exist Y); a director's own customer id must
    ''' be a live customer, whose name it shows.
    ''' </summary>
    Public Class clsOM_CusDirDet
        Inherits WELNONO.OMCore.OMScreen

        Private Shared ReadOnly StrDirFlds() As String = {"DirCustID", "DDirCustID", "DirLName", "CurrentWorth", "Dateofvalue"}

        Public Sub New()
            MyBase.New("BrID", "CusID")
        End Sub

        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            Select Case CtlName
                Case "TXTDirectorID"
                    Dim StrDirectorID As String = FnField(dsFlds, "DirectorID")
                    Dim RowDir As DataRow = Nothing
                    If Not String.IsNullOrEmpty(StrDirectorID) Then RowDir = FnFindLive(FnFamily(), "DirectorID", StrDirectorID)
                    If RowDir Is Nothing Then
                        ProcSetField("Exist", "N")
                        ProcSetField("DDirectorID", "")
                        Return "-1"
                    End If
                    Dim dsDir As New DataSet
                    dsDir.ReadXml(New System.IO.StringReader(CStr(RowDir("DataXml"))), XmlReadMode.ReadSchema)
                    For Each StrFld As String In StrDirFlds
                        ProcSetField(StrFld, FnField(dsDir, StrFld))
                    Next
                    ProcSetField("DDirectorID", FnField(dsDir, "DirLName"))
                    ProcSetField("Exist", "Y")
                Case "TXTDirCustID"
                    Dim StrDirCustID As String = FnField(dsFlds, "DirCustID")
                    If String.IsNullOrEmpty(StrDirCustID) Then
                        ProcSetField("DDirCustID", "")
                        Return "-1"
                    End If
                    Dim RowCus As DataRow = FnFindLive("OM_CustomerMaster", "CusID", StrDirCustID)
                    If RowCus Is Nothing Then
                        ProcSetField("DDirCustID", "")
                        Return FnRefuse("Customer " & StrDirCustID & " not found")
                    End If
                    Dim dsCus As New DataSet
                    dsCus.ReadXml(New System.IO.StringReader(CStr(RowCus("DataXml"))), XmlReadMode.ReadSchema)
                    ProcSetField("DDirCustID", FnField(dsCus, "MemLName"))
                    If String.IsNullOrEmpty(FnField(dsFlds, "DirLName")) Then ProcSetField("DirLName", FnField(dsCus, "MemLName"))
            End Select
            Return "-1"
        End Function

        ''' <summary>Sets the column in row 0 of the page's tables that have it; an empty value in a column that is not text is null.</summary>
        Private Sub ProcSetField(ByVal StrCol As String, ByVal StrValue As String)
            If StrValue Is Nothing Then StrValue = ""
            For Each Tbl As DataTable In dsFlds.Tables
                If Tbl.Columns.Contains(StrCol) AndAlso Tbl.Rows.Count > 0 Then
                    Tbl.Rows(0)(StrCol) = IIf(StrValue = "" AndAlso Tbl.Columns(StrCol).DataType IsNot GetType(String), DBNull.Value, StrValue)
                End If
            Next
        End Sub

    End Class

End Namespace
