''' <summary>
''' The fixed asset and insurance screens as a user works them: a purchase approved and viewed, an
''' asset transfer rejected, the depreciation of a purchased asset, vehicle insurance and insurance
''' details opened in view and left again.
''' </summary>
<Collection("app")>
Public Class FixedAssetScreenTests

    Private ReadOnly objApp As AppFixture

    Public Sub New(app As AppFixture)
        objApp = app
    End Sub

    <Fact>
    Public Sub PurchaseIsApprovedAndSeenOnItsViewPageWhoseModifyLeadsBack()
        Purchase("F4P1", "500")
        Assert.Equal("L", Stored("OM_Purchase", "001|FA|F4P1")("State"))

        Dim objView As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Purchase_View")
        objView.Toolbar("V", "btnToolHidden", "TXTBrID", "001", "TXTPrdID", "FA", "TXTAccountID", "F4P1")
        Assert.Contains("UL_Purchase_View.aspx", objView.Url)
        Assert.Contains("value=""Laptop F4P1""", objView.Html)
        Assert.Contains(">Authorised<", objView.Html)
        objView.Toolbar("M", "btnToolHidden")
        Assert.Contains("UL_Purchase_Add.aspx", objView.Url)
    End Sub

    <Fact>
    Public Sub AssetTransferIsKeyedOnBothAccountsAndRejected()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Asset_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTPrdID", "FA", "TXTAccountID", "F4A1", "TXTTBrID", "002", "TXTNewAccountID", "F4A2")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAssetDesc", "Office desk", "CBOAssetType", "FUR")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_Asset_Add")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTBrID", "001", "TXTPrdID", "FA", "TXTAccountID", "F4A1", "TXTTBrID", "002", "TXTNewAccountID", "F4A2")
        Assert.Contains("value=""Office desk""", objChecker.Html)
        objChecker.Toolbar("R", "btnToolHidden")
        Assert.Contains("Change rejected", objChecker.Html)
        Assert.Equal("R", Stored("OM_Asset", "001|FA|F4A1|002|F4A2")("State"))
    End Sub

    <Fact>
    Public Sub DepreciationAddsToTheLastApprovedProvisionAndIsThePurchasesProvision()
        Purchase("F4P2", "500")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Purchase_Add_1")
        objMaker.Toolbar("M", "btnToolHidden", "TXTBrID", "001", "TXTPrdID", "FA", "TXTAccountID", "F4P2")
        Depreciate(objMaker, "1000")
        Assert.Contains("value=""Laptop F4P2""", objMaker.Html)
        Assert.Contains("value=""1500""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden")
        Approve("UL_Purchase_Add_1", "TXTBrID", "001", "TXTPrdID", "FA", "TXTAccountID", "F4P2")
        Dim objView As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Purchase_View")
        objView.Toolbar("V", "btnToolHidden", "TXTBrID", "001", "TXTPrdID", "FA", "TXTAccountID", "F4P2")
        Assert.Contains("value=""1500""", objView.Html)

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_Purchase_Add_1")
        objMaker.Toolbar("M", "btnToolHidden", "TXTBrID", "001", "TXTPrdID", "FA", "TXTAccountID", "F4P2")
        Depreciate(objMaker, "250")
        Assert.Contains("value=""1750""", objMaker.Html)
    End Sub

    <Fact>
    Public Sub DepreciationIsRefusedWithoutAnApprovedPurchaseOrAnAmount()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Purchase_Add_1")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTPrdID", "FA", "TXTAccountID", "F4P9")
        Depreciate(objMaker, "1000")
        Assert.Contains("No approved purchase found for this account", objMaker.Html)

        Purchase("F4P3", "0")
        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_Purchase_Add_1")
        objMaker.Toolbar("M", "btnToolHidden", "TXTBrID", "001", "TXTPrdID", "FA", "TXTAccountID", "F4P3")
        Depreciate(objMaker, "ten")
        Assert.Contains("Enter the depreciation as an amount above zero", objMaker.Html)
    End Sub

    <Fact>
    Public Sub VehicleInsuranceIsViewedOnItsOwnScreenAndModifyLeadsBack()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_FAM_Vehinsur")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTAssetID", "F4V1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAssetname", "Office car", "CBOTypeofvechi", "CAR")
        Approve("UL_FAM_Vehinsur", "TXTBrID", "001", "TXTAssetID", "F4V1")
        Assert.Equal("L", Stored("OM_FAMVechinsur", "001|F4V1")("State"))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_FAM_Vehinsur")
        objMaker.Toolbar("V", "btnToolHidden", "TXTBrID", "001", "TXTAssetID", "F4V1")
        Assert.Contains("UL_FAM_Vehinsur.aspx", objMaker.Url)
        Assert.Contains("value=""Office car""", objMaker.Html)
        objMaker.Toolbar("M", "btnToolHidden")
        Assert.Contains("UL_FAM_Vehinsur.aspx", objMaker.Url)
        Assert.DoesNotContain("value=""Office car""", objMaker.Html)
    End Sub

    <Fact>
    Public Sub InsuranceDetailsDraftIsFetchedConfirmedAndViewed()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_InsuranceDet_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTFileNo", "F4I1")
        objMaker.Toolbar("F", "btnToolHidden", "TXTCusName", "Asha Patil", "TXTPlcNoL", "LIC123")
        Assert.Equal("F", Stored("OM_UL_InsuranceDet_Add", "001|F4I1")("State"))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_InsuranceDet_Add")
        objMaker.Toolbar("G", "btnGHUHidden", "TXTBrID", "001", "TXTFileNo", "F4I1")
        Assert.Contains("value=""LIC123""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Approve("UL_InsuranceDet_Add", "TXTBrID", "001", "TXTFileNo", "F4I1")

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_InsuranceDet_Add")
        objMaker.Toolbar("V", "btnToolHidden", "TXTBrID", "001", "TXTFileNo", "F4I1")
        Assert.Contains("UL_InsuranceDet_Add.aspx", objMaker.Url)
        Assert.Contains("value=""Asha Patil""", objMaker.Html)
    End Sub

    ''' <summary>A laptop bought by the maker on branch 001, product FA and the account given, with its provision for
    ''' depreciation, approved by the checker.</summary>
    Private Sub Purchase(StrAccount As String, StrProvision As String)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Purchase_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTPrdID", "FA", "TXTAccountID", StrAccount)
        objMaker.Toolbar("C", "btnToolHidden", "TXTAssetDesc", "Laptop " & StrAccount, "CBOAssetType", "CMP", "TXTTotalPrice", "100000", "TXTProvForDepre", StrProvision)
        Approve("UL_Purchase_Add", "TXTBrID", "001", "TXTPrdID", "FA", "TXTAccountID", StrAccount)
    End Sub

    ''' <summary>The checker fetches the pending change of the key fields given and approves it.</summary>
    Private Sub Approve(StrPage As String, ParamArray KeyFields() As String)
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", StrPage)
        objChecker.Toolbar("U", "btnGHUHidden", KeyFields)
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
    End Sub

    Private Sub Depreciate(objSession As WebSession, StrAmount As String)
        objSession.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "BTNDepreciation"}, {"__EVENTARGUMENT", ""}, {"TxtDepre", StrAmount}})
    End Sub

    Private Function Stored(StrFamily As String, StrKey As String) As DataRow
        Return objApp.Query("SELECT State, DataXml FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 ORDER BY RecId DESC", StrFamily, StrKey).Rows(0)
    End Function

End Class
