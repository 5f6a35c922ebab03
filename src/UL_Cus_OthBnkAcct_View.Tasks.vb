' When the page is a child, copies parent context into objOMan: the parent menu and screen IDs
' from the session's PrntIDs value split on "|", and the parent screen's stored fields DataSet as
' XML.
Imports OM_CustInfo.OM_Tran.UL_Cus_OthBnkAcct_View
Imports TTDateWeb

Imports TTtext.ComboFill
Imports TTtext.GenerateHTML

Partial Public Class UL_Cus_OthBnkAcct_View
    Inherits System.Web.UI.Page

#Region "Page Event"


#End Region



#Region "Always Used"

    ''' <summary>
    ''' Assign Parent Values To OM objects.
    ''' </summary>
    Private Function FnAsgnPrntValToOMProp()
        Try
            If IsChildPage Then
                Dim PrntIDs() As String = FnSplit(Session("PrntIDs"), "|")
                Dim Cnt As Integer
                For Cnt = 0 To (PrntIDs.Length() - 1)
                    ' Only the first two IDs are used, so with a single ID ParentScrId and
                    ' ParentXML stay unset.
                    Select Case Cnt
                        Case 0
                            objOMan.ParentMnuId = PrntIDs(0)
                        Case 1
                            objOMan.ParentScrId = PrntIDs(1)
                            Dim lodsFields As System.Data.DataSet
                            ' The key is the parent screen ID plus "DsFlds", for example ID 12
                            ' gives "12DsFlds".
                            lodsFields = Session(PrntIDs(1) & "DsFlds")
                            objOMan.ParentXML = lodsFields.GetXml
                    End Select
                Next Cnt
            End If
        Catch
            Throw
        End Try
    End Function

#End Region




End Class
