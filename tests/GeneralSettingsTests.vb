Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The General Settings page through the site, as a browser uses it. Each test starts from the
''' sample data: no hospital has stored settings, gateways or permitted folders.
''' </summary>
Public Class GeneralSettingsTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so these deletes run before every test. Tests run
    ''' one at a time because they all share one database file.
    ''' </summary>
    Public Sub New()
        Browser.Sql("DELETE FROM PORTALSETTINGS; DELETE FROM PAYMENTGATEWAY; DELETE FROM PORTALATTACHMENT;")
    End Sub

    ''' <summary>
    ''' Writes a gateway straight to the database without going through the page. PGC_ACTIVE is left
    ''' unset.
    ''' </summary>
    Private Shared Sub AddGateway(ByVal mhCode As String, ByVal name As String)
        Browser.Sql("INSERT INTO PAYMENTGATEWAY (MH_CODE, PGC_PAYGATEWAYNAME, PGC_MERCHANTKEY, PGC_HASHKEY, PGC_SERVICEPROVIDER, PGC_SENTURL, PGC_SUCCESSURL, PGC_FAILUREURL)" &
                    " VALUES ('" & mhCode & "', '" & name & "', 'M', 'H', 'Provider', 'http://localhost/pay', 'http://localhost/ok', 'http://localhost/fail')")
    End Sub

    ''' <summary>A valid form for hospital MH01: defaults chosen, payment on with the advance booking fee.</summary>
    Private Shared Function ValidForm(ByVal b As Browser) As Browser
        ' These are MH01 choices that the Open test lists. Each refusal case below breaks one
        ' field of this otherwise valid form.
        b.Fields("txtAppGraceDays") = "4"
        b.Fields("cmbDefltPrtluser") = "U02"
        b.Fields("cmbDefPrtlOut") = "O12"
        b.Fields("cmbDefLabOut") = "B11"
        b.Fields("cmbDefPrtlDoc") = "D02"
        b.Fields("cmbOpCounter") = "C12"
        ' The quotes are deliberate: after a save the location comes back as North Block.
        b.Fields("txtLocation") = "North 'Block'"
        b.Fields("cmbEnablePayment") = "Y"
        b.Fields("chkAdv") = "on"
        b.Fields("cmbAdvProcedure") = "P12"
        b.Fields("txtAdvAmount") = "150"
        ' The total matches the single chosen fee of 150 and is shown back as 150.00 in both
        ' fields.
        b.Fields("txtTotal") = "150.00"
        Return b
    End Function

    <Fact>
    Public Sub NotSignedIn_GoesToSignIn_AndLoadAjaxAnswersSessionExpired()
        Dim b As New Browser(signIn:=False)
        ' HttpClient follows the redirect, so Location holds the sign-in path. The page method
        ' also sees no session and answers Session Expired instead of a list.
        Assert.Equal("/Login.aspx", b.Open().Location)
        Assert.Contains("Session Expired", b.LoadAjax(New With {.Type = "Files", .sFilter = "a", .SelId = "-1"}))
    End Sub

    <Fact>
    Public Sub Open_ListsActiveHospitalsWithOwnSelected_AndFillsEveryList()
        AddGateway("MH01", "CityPay")
        Dim b As Browser = New Browser().Open()
        ' Each combo starts with a blank option and the procedure list starts with 0, with MH01
        ' preselected.
        Assert.Equal({"", "MH01", "MH02"}, b.Options("cmbHospital"))
        Assert.Equal("MH01", b.Selected("cmbHospital"))
        Assert.Equal({"", "U01", "U02"}, b.Options("cmbDefltPrtluser"))
        Assert.Equal({"", "O11", "O12"}, b.Options("cmbDefPrtlOut"))
        Assert.Equal({"", "B11"}, b.Options("cmbDefLabOut"))
        Assert.Equal({"", "D01", "D02"}, b.Options("cmbDefPrtlDoc"))
        Assert.Equal({"", "C11", "C12"}, b.Options("cmbOpCounter"))
        Assert.Equal({"0", "P12", "P14", "P11", "P13"}, b.Options("cmbAdvProcedure"))
        Assert.NotEqual("", b.LinkTarget("CityPay"))
        ' Mode is S because no settings are stored yet, so Update will insert.
        Assert.Equal("S", b.Fields("hidMode"))
    End Sub

    <Fact>
    Public Sub SwitchHospital_LoadsItsListsAndSettings_OnlyInACentralSession()
        Dim b As Browser = New Browser().Open()
        b.Fields("cmbHospital") = "MH02"
        ' Posting with cmbHospital as the target mimics the list's postback on change, after which
        ' every dependent list holds MH02's entries.
        b.Post("cmbHospital")
        Assert.Equal({"", "O21"}, b.Options("cmbDefPrtlOut"))
        Assert.Equal({"", "B21"}, b.Options("cmbDefLabOut"))
        Assert.Equal({"", "D01", "D03"}, b.Options("cmbDefPrtlDoc"))
        Assert.Equal({"", "C21"}, b.Options("cmbOpCounter"))
        Assert.Equal({"0", "P21"}, b.Options("cmbAdvProcedure"))

        ' With CentralHospital N the hospital list is disabled, so Take leaves it out of the
        ' posted fields.
        Dim other As Browser = New Browser(centralHospital:="N").Open()
        Assert.True(other.IsDisabled("cmbHospital"))
        Assert.Equal({"", "D01", "D03", "D02"}, other.Options("cmbDefPrtlDoc"))
    End Sub

    <Fact>
    Public Sub SaveSettings_StoresThemAndShowsThemBack_ThenUpdates()
        AddGateway("MH01", "CityPay")
        Dim b As Browser = New Browser().Open()
        ' Permits folder 3 first, so that the save below has a folder to store with attachments
        ' on.
        b.Fields("hidFileNo") = "3"
        b.Fields("txtPhysicalFile") = "Discharge Summaries"
        b.Post("btnpermit")
        ValidForm(b)
        b.Fields("cmbPatientFileAttachments") = "Y"
        b.Fields("cmbLabResultView") = "Y"
        b.Fields("txtAdvbookdays") = "12"
        b.Fields("chkEnablePG") = "on"
        ' A gateway row's default checkbox is named like the row's link with lnkName replaced, so
        ' the link target yields the checkbox name.
        b.Fields(b.LinkTarget("CityPay").Replace("lnkName", "chkDefault")) = "on"
        b.Fields("chkDefualtHospital") = "on"
        Assert.Contains("ShowError('Info','Data Updated Successfully')", b.Post("btnUpdate").Html)

        Dim shown As Browser = New Browser().Open()
        ' A fresh browser shows what was stored, with Mode U now that a settings row exists.
        Assert.Equal("U", shown.Fields("hidMode"))
        Assert.Equal("4", shown.Fields("txtAppGraceDays"))
        Assert.Equal("12", shown.Fields("txtAdvbookdays"))
        Assert.Equal("North Block", shown.Fields("txtLocation"))
        Assert.Equal({"U02", "O12", "B11", "D02", "C12", "Y", "Y", "P12"}, {"cmbDefltPrtluser", "cmbDefPrtlOut", "cmbDefLabOut", "cmbDefPrtlDoc", "cmbOpCounter", "cmbLabResultView", "cmbEnablePayment", "cmbAdvProcedure"}.Select(AddressOf shown.Selected))
        Assert.Equal({"150.00", "150.00", "on", "on", "on"}, {"txtAdvAmount", "txtTotal", "chkAdv", "chkEnablePG", "chkDefualtHospital"}.Select(Function(f) shown.Fields(f)))
        Assert.Equal({"3"}, shown.Options("lstPhysicalFolders"))
        ' hidSelids keeps -1 first and each permitted number after it, the form GetFileNames takes
        ' as selIds.
        Assert.Equal("-1,3", shown.Fields("hidSelids"))
        Assert.Equal("on", shown.Fields(shown.LinkTarget("CityPay").Replace("lnkName", "chkDefault")))

        shown.Fields("txtAppGraceDays") = "6"
        shown.Post("btnUpdate")
        Assert.Equal("6", New Browser().Open().Fields("txtAppGraceDays"))
        ' The second save updated the row in place rather than adding one.
        Assert.Equal("1", Browser.Sql("SELECT COUNT(*) FROM PORTALSETTINGS"))
    End Sub

    <Fact>
    Public Sub LoadAjaxProcedure_HighlightsMatches_OrSaysNoDataFound()
        Dim b As New Browser()
        Dim found As String = b.LoadAjax(New With {.Type = "Procedure", .mhcode = "MH01", .sFilter = "sug"})
        ' sug matches Blood Sugar regardless of case and only the matched text is wrapped. MH02
        ' has no such procedure.
        Assert.Contains("InsertProcedure('Blood Sugar','P14')", found)
        Assert.Contains("Blood <span style='color:red'>sug</span>ar", found)
        Assert.Contains("No Data Found", b.LoadAjax(New With {.Type = "Procedure", .mhcode = "MH02", .sFilter = "sug"}))
    End Sub

    <Fact>
    Public Sub LoadAjaxFiles_ListsMatches_LessTheChosenNumbers()
        ' SelId -1,1 marks folder 1 as chosen, so it is excluded as GetFileNames does with NOT IN.
        ' Matching on re ignores case and the names come back upper-cased.
        Dim found As String = New Browser().LoadAjax(New With {.Type = "Files", .sFilter = "re", .SelId = "-1,1"})
        Assert.Contains("FileNames('4','Prescriptions')", found)
        Assert.Contains("P<span style='color:red'>RE</span>SCRIPTIONS", found)
        Assert.DoesNotContain("LAB", found)
    End Sub

    <Fact>
    Public Sub PermitFolder_ThenRemoveIt_ListAndSelectedNumbersFollow()
        Dim b As Browser = New Browser().Open()
        b.Fields("hidFileNo") = "2"
        b.Fields("txtPhysicalFile") = "Radiology Images"
        b.Post("btnpermit")
        Assert.Equal({"2"}, b.Options("lstPhysicalFolders"))
        Assert.Equal("-1,2", b.Fields("hidSelids"))
        ' hidFileNo is cleared after a permit, so the next permit needs a new choice.
        Assert.Equal("", b.Fields("hidFileNo"))
        b.Fields("lstPhysicalFolders") = "2"
        ' Removing the selected folder takes its number back out of hidSelids, leaving -1.
        b.Post("btnremove")
        Assert.Empty(b.Options("lstPhysicalFolders"))
        Assert.Equal("-1", b.Fields("hidSelids"))
    End Sub

    Private Shared Function GatewayForm(ByVal b As Browser) As Browser
        b.Fields("txtGatewayName") = "QuickPay"
        b.Fields("txtMerchantID") = "M-1"
        b.Fields("txtSaltKey") = "salt"
        b.Fields("txtServiceProvider") = "Quick Ltd"
        b.Fields("txtBaseUrl") = "http://localhost/pay"
        b.Fields("txtSuccessUrl") = "http://localhost/ok"
        b.Fields("txtFailureUrl") = "http://localhost/fail"
        ' Take omits unchecked boxes, so without this line the form would post the gateway as
        ' inactive.
        b.Fields("chkActive") = "on"
        Return b
    End Function

    <Fact>
    Public Sub SaveNewGateway_ThenEditItThroughItsDetails()
        Dim b As Browser = GatewayForm(New Browser().Open())
        ' The new gateway appears in the list at once, with its service provider.
        Assert.Contains("ShowError('Info','Data Updated Successfully')", b.Post("btnSavePayment").Html)
        Assert.Contains("Quick Ltd", b.Html)

        ' Clicking the gateway's name posts back with its link as target, which loads its details
        ' into the form and its number into hidPgcode.
        b.Post(b.LinkTarget("QuickPay"))
        Assert.Equal({"QuickPay", "M-1", "http://localhost/fail", "on"}, {"txtGatewayName", "txtMerchantID", "txtFailureUrl", "chkActive"}.Select(Function(f) b.Fields(f)))
        Assert.NotEqual("", b.Fields("hidPgcode"))
        b.Fields("txtServiceProvider") = "Quick Global"
        b.Post("btnSavePayment")
        Assert.Contains("Quick Global", b.Html)
        ' The second save edited the gateway rather than adding another.
        Assert.Equal("1", Browser.Sql("SELECT COUNT(*) FROM PAYMENTGATEWAY"))
    End Sub

    <Theory>
    <InlineData("cmbHospital", "", "Must Select Hospital !")>
    <InlineData("txtAppGraceDays", "0", "Grace Period Should Be Greater Than Zero")>
    <InlineData("cmbDefltPrtluser", "", "Must Select A Default User")>
    <InlineData("cmbDefPrtlOut", "", "Must Select A Default Outlet")>
    <InlineData("cmbDefPrtlDoc", "", "Must Select A Default Doctor")>
    <InlineData("cmbOpCounter", "", "Must Select A OP Counter")>
    <InlineData("cmbAdvProcedure", "0", "Please Select a Valid Procedure")>
    <InlineData("txtAdvAmount", "", "Please Enter a Valid Amount")>
    <InlineData("cmbPatientFileAttachments", "Y", "Please choose folder name")>
    Public Sub SaveSettings_RefusesAnIncompleteForm_AndStoresNothing(ByVal field As String, ByVal value As String, ByVal warning As String)
        Dim b As Browser = ValidForm(New Browser().Open())
        b.Fields(field) = value
        ' Each case breaks one field of the valid form. The warning is shown, the message box is
        ' hidden and no settings row is written.
        Assert.Contains(warning, b.Post("btnUpdate").Html)
        Assert.Contains("$('#divMessage').hide();", b.Html)
        Assert.Equal("0", Browser.Sql("SELECT COUNT(*) FROM PORTALSETTINGS"))
    End Sub

    <Theory>
    <InlineData("txtGatewayName", "Please Enter Payment Gateway Name")>
    <InlineData("txtMerchantID", "Please Enter Merchant ID")>
    <InlineData("txtSaltKey", "Please Enter Salt/Hash Key")>
    <InlineData("txtServiceProvider", "Please Enter Service Provider Name")>
    <InlineData("txtBaseUrl", "Please Enter Base Url")>
    <InlineData("txtSuccessUrl", "Please Enter Success Url")>
    <InlineData("txtFailureUrl", "Please Enter Failure Url")>
    Public Sub SaveGateway_RequiresEachField(ByVal field As String, ByVal warning As String)
        Dim b As Browser = GatewayForm(New Browser().Open())
        ' A field holding only a space is refused as if it were empty.
        b.Fields(field) = " "
        Assert.Contains(warning, b.Post("btnSavePayment").Html)
        Assert.Equal("0", Browser.Sql("SELECT COUNT(*) FROM PAYMENTGATEWAY"))
    End Sub

    <Fact>
    Public Sub SaveGateway_RefusesADuplicateName_WithTheReason()
        AddGateway("MH01", "QuickPay")
        ' The name is already taken for MH01, so the duplicate test refuses the save and its
        ' reason text reaches the page.
        Dim b As Browser = GatewayForm(New Browser().Open()).Post("btnSavePayment")
        Assert.Contains("Payment gateway QuickPay already exists for this hospital", b.Html)
        Assert.Equal("1", Browser.Sql("SELECT COUNT(*) FROM PAYMENTGATEWAY"))
    End Sub

    <Fact>
    Public Sub Load_WarnsOfPaymentWithoutGateway_AndShowsAZeroGracePeriodAsOne()
        AddGateway("MH01", "CityPay")
        Dim b As Browser = ValidForm(New Browser().Open())
        b.Fields("chkEnablePG") = "on"
        b.Post("btnUpdate")
        ' Sets a zero grace period directly, since the form refuses 0, to see how the page shows
        ' it.
        Browser.Sql("UPDATE PORTALSETTINGS SET PSN_APPGRACEDAY = 0")
        Dim shown As Browser = New Browser().Open()
        ' chkEnablePG was posted on with no gateway's default box ticked, and on reopening the
        ' page warns.
        Assert.Contains("ShowError('Warning','Please check payment gateway settings')", shown.Html)
        Assert.Equal("1", shown.Fields("txtAppGraceDays"))
    End Sub
End Class
