' Stands in for the framework library WELNONOFRW (TTXMLMessage): the message that carries a
' page's entity variables, data set and messages to the middle tier and back.
'
' <MESSAGE>
'   <ENTITYVARIABLES xml:space="preserve"><evUsrId>u1</evUsrId>...</ENTITYVARIABLES>
'   <DETAIL>                       the data set, one element a row, DBNull cells left out
'     <TBLCONTROL>
'       <datagrid_claim>
'         <GRID>...</GRID>         a cell holding one XML element travels as markup
'       </datagrid_claim>
'     </TBLCONTROL>
'   </DETAIL>
'   <ERRMSG>...</ERRMSG>
' </MESSAGE>
'
' Written indented with two spaces and CRLF: the claim pages cut the <GRID> part out of the
' reply text by position and rely on that layout.
Namespace WELNONOFRW.FRW.TTXMLMessage
    Public Class clsXMLMessage
        Private Const EmptyErrMsg As String = "<ERRMSG></ERRMSG>"

        'Builds the message from the entity variables, the data set and the message block.
        'The schema is not needed to write the data; it is taken for the callers that pass it.
        Public Function FuncSetXMLString(ByVal ColnEntVar() As Collection, ByVal dsFlds As DataSet, ByVal StrErrMsg As String, Optional ByVal StrDetXmlSchema As String = "") As String
            Try
                Dim XDoc As New XmlDocument
                Dim XMessage As XmlElement = XDoc.CreateElement("MESSAGE")
                XDoc.AppendChild(XMessage)

                Dim XEntVar As XmlElement = XDoc.CreateElement("ENTITYVARIABLES")
                XEntVar.SetAttribute("xml:space", "preserve")
                XMessage.AppendChild(XEntVar)
                If ColnEntVar IsNot Nothing Then
                    For Each ColnItem As Collection In ColnEntVar
                        If ColnItem IsNot Nothing AndAlso ColnItem.Contains("NAME") Then
                            Dim XVar As XmlElement = XDoc.CreateElement(XmlConvert.EncodeLocalName(CStr(ColnItem("NAME"))))
                            If ColnItem.Contains("INNERTEXT") Then XVar.InnerText = FnToText(ColnItem("INNERTEXT"))
                            XEntVar.AppendChild(XVar)
                        End If
                    Next
                End If

                If dsFlds IsNot Nothing Then
                    Dim XDetail As XmlElement = XDoc.CreateElement(XmlConvert.EncodeLocalName(dsFlds.DataSetName))
                    XMessage.AppendChild(XDetail)
                    For Each dtTable As DataTable In dsFlds.Tables
                        For Each drRow As DataRow In dtTable.Rows
                            If drRow.RowState <> DataRowState.Deleted Then
                                Dim XRow As XmlElement = XDoc.CreateElement(XmlConvert.EncodeLocalName(dtTable.TableName))
                                For Each dcCol As DataColumn In dtTable.Columns
                                    If Not IsDBNull(drRow(dcCol)) Then
                                        Dim XCol As XmlElement = XDoc.CreateElement(XmlConvert.EncodeLocalName(dcCol.ColumnName))
                                        Dim XInner As XmlElement = FnAsElement(XDoc, drRow(dcCol))
                                        If XInner Is Nothing Then
                                            XCol.InnerText = FnToText(drRow(dcCol))
                                        Else
                                            XCol.AppendChild(XInner)
                                        End If
                                        XRow.AppendChild(XCol)
                                    End If
                                Next
                                XDetail.AppendChild(XRow)
                            End If
                        Next
                    Next
                End If

                Dim XErr As XmlElement = FnAsElement(XDoc, StrErrMsg)
                If XErr Is Nothing OrElse XErr.Name <> "ERRMSG" Then XErr = XDoc.CreateElement("ERRMSG")
                XMessage.AppendChild(XErr)

                Dim Settings As New XmlWriterSettings
                Settings.Indent = True
                Settings.IndentChars = "  "
                Settings.NewLineChars = vbCrLf
                Settings.NewLineHandling = NewLineHandling.Entitize
                Settings.OmitXmlDeclaration = True
                Dim StrWriter As New IO.StringWriter(Globalization.CultureInfo.InvariantCulture)
                Using XWriter As XmlWriter = XmlWriter.Create(StrWriter, Settings)
                    XDoc.WriteTo(XWriter)
                End Using
                Return StrWriter.ToString
            Catch ex As Exception
                Throw
            End Try
        End Function

        'Reads a message back: entity variables are updated in place by name (new ones appended),
        'the data set is rebuilt from the DETAIL part and the message block goes to StrRtnErrMsg on one
        'line. True when the message could be read.
        Public Function FuncGetXMLString(ByVal StrXml As String, ByRef ColnEntVar() As Collection, ByRef dsFlds As DataSet, ByRef StrRtnErrMsg As String, ByVal StrDetXmlSchema As String) As Boolean
            Try
                StrRtnErrMsg = EmptyErrMsg
                Dim XDoc As New XmlDocument
                XDoc.PreserveWhitespace = False
                Try
                    If Trim(StrXml) = "" Then Return False
                    XDoc.LoadXml(StrXml)
                Catch ex As XmlException
                    Return False
                End Try

                Dim XDetail As XmlElement = Nothing
                If XDoc.DocumentElement.Name = "MESSAGE" Then
                    For Each XNode As XmlNode In XDoc.DocumentElement.ChildNodes
                        If XNode.NodeType <> XmlNodeType.Element Then Continue For
                        Select Case XNode.Name
                            Case "ENTITYVARIABLES"
                                For Each XVar As XmlNode In XNode.ChildNodes
                                    If XVar.NodeType = XmlNodeType.Element Then ProcSetEntVar(ColnEntVar, XmlConvert.DecodeName(XVar.LocalName), XVar.InnerText)
                                Next
                            Case "ERRMSG"
                                If XNode.HasChildNodes Then StrRtnErrMsg = XNode.OuterXml
                            Case Else
                                If XDetail Is Nothing Then XDetail = XNode
                        End Select
                    Next
                Else
                    XDetail = XDoc.DocumentElement
                End If

                If XDetail IsNot Nothing Then dsFlds = FnReadDetail(XDetail, dsFlds, StrDetXmlSchema)
                Return True
            Catch ex As Exception
                Throw
            End Try
        End Function

        'Adds a message to the message block: an element named after the message type
        '("Validation" becomes the Validations element the pages look for).
        Public Function FuncAppendMessage(ByVal StrErrMsg As String, ByVal StrMsgCode As String, ByVal StrMsgType As String, ByVal StrMsgValue As String, ByVal StrMsgExtra As String) As String
            Try
                Dim XDoc As New XmlDocument
                Dim XErr As XmlElement = FnAsElement(XDoc, StrErrMsg)
                If XErr Is Nothing OrElse XErr.Name <> "ERRMSG" Then XErr = XDoc.CreateElement("ERRMSG")
                XDoc.AppendChild(XErr)

                Dim StrElement As String = StrMsgType
                If StrMsgType = "Validation" Then StrElement = "Validations"
                Dim XMsg As XmlElement = XDoc.CreateElement(XmlConvert.EncodeLocalName(StrElement))
                XMsg.AppendChild(XDoc.CreateElement("MSGCODE")).InnerText = FnToText(StrMsgCode)
                XMsg.AppendChild(XDoc.CreateElement("MSGTYPE")).InnerText = FnToText(StrElement)
                XMsg.AppendChild(XDoc.CreateElement("MSGVALUE")).InnerText = FnToText(StrMsgValue)
                XErr.AppendChild(XMsg)
                Return XErr.OuterXml
            Catch ex As Exception
                Throw
            End Try
        End Function

        'Sets the value of the entity variable of that name (exact match), appending it if missing.
        Private Sub ProcSetEntVar(ByRef ColnEntVar() As Collection, ByVal StrName As String, ByVal StrValue As String)
            If ColnEntVar IsNot Nothing Then
                For Each ColnItem As Collection In ColnEntVar
                    If ColnItem IsNot Nothing AndAlso ColnItem.Contains("NAME") AndAlso CStr(ColnItem("NAME")) = StrName Then
                        If ColnItem.Contains("INNERTEXT") Then ColnItem.Remove("INNERTEXT")
                        If ColnItem.Count > 0 Then
                            ColnItem.Add(StrValue, "INNERTEXT", 1)
                        Else
                            ColnItem.Add(StrValue, "INNERTEXT")
                        End If
                        Exit Sub
                    End If
                Next
            End If
            Dim ColnNew As New Collection
            ColnNew.Add(StrValue, "INNERTEXT")
            ColnNew.Add(StrName, "NAME")
            If ColnEntVar Is Nothing Then
                ColnEntVar = New Collection() {ColnNew}
            Else
                ReDim Preserve ColnEntVar(ColnEntVar.Length)
                ColnEntVar(ColnEntVar.Length - 1) = ColnNew
            End If
        End Sub

        'Builds the page data set from the DETAIL element: on the schema, else on the page's own
        'data set, one row a row element; unknown tables and columns are added as String.
        Private Function FnReadDetail(ByVal XDetail As XmlNode, ByVal dsFlds As DataSet, ByVal StrDetXmlSchema As String) As DataSet
            Dim dsNew As DataSet
            If Trim(StrDetXmlSchema) <> "" Then
                dsNew = New DataSet
                dsNew.ReadXmlSchema(New IO.StringReader(StrDetXmlSchema))
            ElseIf dsFlds IsNot Nothing Then
                dsNew = dsFlds.Clone
            Else
                dsNew = New DataSet(XmlConvert.DecodeName(XDetail.LocalName))
            End If

            For Each XRow As XmlNode In XDetail.ChildNodes
                If XRow.NodeType <> XmlNodeType.Element Then Continue For
                Dim StrTable As String = XmlConvert.DecodeName(XRow.LocalName)
                If Not dsNew.Tables.Contains(StrTable) Then dsNew.Tables.Add(StrTable)
                Dim dtTable As DataTable = dsNew.Tables(StrTable)
                Dim drRow As DataRow = dtTable.NewRow
                For Each XCol As XmlNode In XRow.ChildNodes
                    If XCol.NodeType <> XmlNodeType.Element Then Continue For
                    Dim StrCol As String = XmlConvert.DecodeName(XCol.LocalName)
                    If Not dtTable.Columns.Contains(StrCol) Then dtTable.Columns.Add(StrCol, GetType(String))
                    Dim dcCol As DataColumn = dtTable.Columns(StrCol)
                    Dim StrValue As String
                    If XCol.SelectSingleNode("*") IsNot Nothing Then
                        StrValue = XCol.InnerXml
                    Else
                        StrValue = XCol.InnerText
                    End If
                    If dcCol.DataType Is GetType(String) Then
                        drRow(dcCol) = StrValue
                    ElseIf StrValue = "" Then
                        drRow(dcCol) = DBNull.Value
                    Else
                        drRow(dcCol) = Convert.ChangeType(StrValue, dcCol.DataType, Globalization.CultureInfo.InvariantCulture)
                    End If
                Next
                dtTable.Rows.Add(drRow)
            Next
            dsNew.AcceptChanges()
            Return dsNew
        End Function

        'A string that is one whole XML element, as a node of XDoc; Nothing for any other value.
        Private Function FnAsElement(ByVal XDoc As XmlDocument, ByVal objValue As Object) As XmlElement
            If Not TypeOf objValue Is String Then Return Nothing
            Dim StrValue As String = Trim(CStr(objValue))
            If Not StrValue.StartsWith("<") Then Return Nothing
            Try
                Dim XPart As New XmlDocument
                XPart.LoadXml(StrValue)
                Return CType(XDoc.ImportNode(XPart.DocumentElement, True), XmlElement)
            Catch ex As XmlException
                Return Nothing
            End Try
        End Function

        'Any value as text: Nothing and DBNull give "", numbers and dates the invariant form.
        Private Function FnToText(ByVal objValue As Object) As String
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
            Return Convert.ToString(objValue, Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
