' Stands in for the framework library WELNONOFRW (TTDeveloper): resource texts and the
' conversions between XML and data sets that the pages use.
Namespace WELNONOFRW.FRW.TTDeveloper
    Public Class StrManip
        Private Const ResourceFile As String = "~/App_Data/Resources.xml"
        Private Shared ReadOnly objTexts As New Lazy(Of Dictionary(Of String, String))(AddressOf FnLoadTexts)

        'The text of a message ("MSG") or caption ("CAPTION") from App_Data/Resources.xml, which
        'holds one language; "" when the file has no such entry, so the page keeps its default.
        Public Function FNReadResource(ByVal StrKey As String, ByVal StrLang As String, ByVal StrKind As String) As String
            Dim StrText As String = ""
            If objTexts.Value.TryGetValue(StrKind & "|" & StrKey, StrText) Then Return StrText
            Return ""
        End Function

        'The data set of the first XML element of the string (what follows it is left out); an
        'empty data set for a blank string. A schema, when given, is read first.
        Public Function FnXMLToDS(ByVal StrXml As String, Optional ByVal StrSchema As String = "") As DataSet
            Try
                Dim dsResult As New DataSet
                If Trim(StrXml) = "" Then Return dsResult
                If Trim(StrSchema) <> "" Then dsResult.ReadXmlSchema(New IO.StringReader(StrSchema))
                Dim Settings As New XmlReaderSettings
                Settings.ConformanceLevel = ConformanceLevel.Fragment
                Using XReader As XmlReader = XmlReader.Create(New IO.StringReader(StrXml.Trim), Settings)
                    XReader.MoveToContent()
                    dsResult.ReadXml(New IO.StringReader(XReader.ReadOuterXml))
                End Using
                Return dsResult
            Catch ex As Exception
                Throw
            End Try
        End Function

        'The XML of the data set with every column written as an attribute of its row.
        Public Function FnXMLInAttrFrmt(ByVal dsData As DataSet) As String
            Try
                Dim dsCopy As DataSet = dsData.Copy
                For Each dtTable As DataTable In dsCopy.Tables
                    For Each dcCol As DataColumn In dtTable.Columns
                        dcCol.ColumnMapping = MappingType.Attribute
                    Next
                Next
                Return dsCopy.GetXml
            Catch ex As Exception
                Throw
            End Try
        End Function

        Private Shared Function FnLoadTexts() As Dictionary(Of String, String)
            Dim DictTexts As New Dictionary(Of String, String)
            Dim StrPath As String = FrwPath.MapPath(ResourceFile)
            If Not IO.File.Exists(StrPath) Then Return DictTexts
            Dim XDoc As New XmlDocument
            XDoc.Load(StrPath)
            For Each XNode As XmlNode In XDoc.DocumentElement.ChildNodes
                If XNode.NodeType = XmlNodeType.Element Then DictTexts(XNode.Name & "|" & XNode.Attributes("id").Value) = XNode.InnerText
            Next
            Return DictTexts
        End Function
    End Class
End Namespace
