' One test for each job of the three screens, and the rules that they rest on, through the windows as
' the start joins them. tests/run starts the stand-ins on a fresh database first.
Imports System.IO
Imports melralin.solutions.globals
Imports Melralin.Solutions.swWindowControls

''' <summary>
''' Exercises the provider list screen, its edit window and the vendor browser end to end, clicking
''' their buttons through the Ui helpers and checking both what the list shows and what lands in
''' online_interfaces. Each test starts with settings loaded and the link table emptied by the
''' constructor, seeds rows with AddLink where it needs them, and leaves its windows to Dispose.
''' Message boxes are answered by Answering, and the asserts search the texts it returns. OpenNew
''' leads the common path from the list's New button to an edit window with office, provider and
''' vendor already chosen.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' Runs before each test; emptying online_interfaces means every test sees only the links it
    ''' adds, so the row counts and list contents asserted below are exact.
    ''' </summary>
    Public Sub New()
        Program.LoadSettings()
        Sql("DELETE FROM online_interfaces")
    End Sub

    ''' <summary>
    ''' Runs after each test; the open forms are copied to an array first because disposing a form
    ''' takes it out of Application.OpenForms while the loop is walking it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each window As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            window.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Shows the list without a modal loop, so the test keeps control and can click into it.
    ''' </summary>
    Private Function OpenList() As ShowProviderForOnlineInterfaces
        Dim list As New ShowProviderForOnlineInterfaces()
        list.Show()
        Return list
    End Function

    ''' <summary>
    ''' OpenForm takes the newest edit window, so it must come after the New click; office 1 and
    ''' provider 2 are fixed here and only the vendor varies, where vendor 1 is 3DRX, 2 Physiotec
    ''' and 3 the TouchSMS vendor, as the labels and saved rows below show.
    ''' </summary>
    Private Function OpenNew(ByVal list As ShowProviderForOnlineInterfaces, ByVal vendor As Integer) As SetJsonStringForm
        Click(list, "SwBtNew")
        Dim edit As SetJsonStringForm = OpenForm(Of SetJsonStringForm)()
        Find(Of swComboBox)(edit, "cmbOffice").SelectedValue = 1
        Find(Of swComboBox)(edit, "cmbProvider").SelectedValue = 2
        Find(Of swComboBox)(edit, "cmbVendor").SelectedValue = vendor
        Return edit
    End Function

    <Fact>
    Public Sub ListShowsEachLinkWithItsProviderAndVendor()
        ' AddLink takes id, office, provider and vendor, then user name, password and e-mail; row
        ' 2 points at provider 99 and row 3 at vendor 77, neither of which exists. Each listed row
        ' reads id, last name, first name, vendor id, vendor name.
        AddLink(1, 1, 1, 1, "ann", "pw", "ann@x.example")
        AddLink(2, 1, 99, 2, Nothing, Nothing, Nothing)
        AddLink(3, 1, 1, 77, Nothing, Nothing, Nothing)
        ' A link to a missing provider shows empty names; one to a missing vendor is left out.
        Assert.Equal({"1|Baker|Ann|1|3DRX", "2|||2|Physiotec"}, Rows(OpenList()))
    End Sub

    <Fact>
    Public Sub NewLinkIsSavedWithANewKeyAndListed()
        ' The list is opened before link 4 is added, so that row can only appear below if saving
        ' reloads the list.
        Dim list As ShowProviderForOnlineInterfaces = OpenList()
        AddLink(4, 1, 1, 1, "ann", "pw", "ann@x.example")
        Dim edit As SetJsonStringForm = OpenNew(list, 2)
        ' Item counts of the office, provider and vendor combos as filled from the test database.
        Assert.Equal({2, 3, 4}, {"cmbOffice", "cmbProvider", "cmbVendor"}.Select(Function(name) Find(Of swComboBox)(edit, name).Items.Count))
        Find(Of swTextBox)(edit, "txtPhysiotecId").Text = "PT-7"
        Click(edit, "swButtonSave")
        ' The new link takes key 5, one above the link 4 added before it, and lists provider 2
        ' with vendor 2.
        Assert.Equal({"4|Baker|Ann|1|3DRX", "5|Diaz|Carl|2|Physiotec"}, Rows(list))
        ' With no e-mail of its own the link takes the provider's.
        Assert.Equal("PT-7 carl.diaz@mainstreet.example", Scalar("SELECT CONCAT(physiotec_id, ' ', email) FROM online_interfaces WHERE online_interface_id = 5"))
    End Sub

    <Fact>
    Public Sub VendorChoiceRelabelsAndEnablesTheFields()
        ' Vendor 3 relabels the user fields as an access token and a token id; the lambda reports
        ' the Enabled flags of the five boxes in the order named.
        Dim edit As SetJsonStringForm = OpenNew(OpenList(), 3)
        Dim enabled = Function() String.Join(",", {"txtPhysiotecId", "txtUserName", "txtUserPassword", "txtUserEmail", "txtPhone"}.Select(Function(name) Find(Of swTextBox)(edit, name).Enabled))
        Assert.Equal("Access Token: Token ID: False,True,True,False,True", Find(Of swLabel)(edit, "lblUserName").Text & " " & Find(Of swLabel)(edit, "lblPassword").Text & " " & enabled())
        ' Switching to vendor 1 restores the user labels, enables the e-mail box and disables the
        ' phone box.
        Find(Of swComboBox)(edit, "cmbVendor").SelectedValue = 1
        Assert.Equal("User Name: User Password: False,True,True,True,False", Find(Of swLabel)(edit, "lblUserName").Text & " " & Find(Of swLabel)(edit, "lblPassword").Text & " " & enabled())
    End Sub

    <Fact>
    Public Sub BlankRequiredFieldsGiveTheirMessagesAndNothingIsSaved()
        ' Unlike OpenNew, no office or provider is chosen here, so the provider message comes up
        ' together with the vendor one.
        Click(OpenList(), "SwBtNew")
        Dim edit As SetJsonStringForm = OpenForm(Of SetJsonStringForm)()
        Find(Of swComboBox)(edit, "cmbVendor").SelectedValue = 2
        ' Each box is answered OK; Single asserts that exactly one box came up, holding all its
        ' messages joined by line breaks.
        Dim boxes As List(Of String) = Answering(DialogResult.OK, Sub() Click(edit, "swButtonSave"))
        Assert.Contains("Please enter a Vendor ID." & vbCrLf & "Please select a provider.", boxes.Single())
        Find(Of swComboBox)(edit, "cmbVendor").SelectedValue = 1
        boxes = Answering(DialogResult.OK, Sub() Click(edit, "swButtonSave"))
        Assert.Contains("Please enter a value for User Name field." & vbCrLf & "Please enter a value for User Password field." & vbCrLf & "Please enter a value for User E-mail field.", boxes.Single())
        ' The spelling 3DRx, which the vendor choice also accepts, gets the same checks.
        Sql("UPDATE online_vendor SET vendor_name = @p0 WHERE vendor_id = 1", "3DRx")
        ' Finally puts the seeded spelling back, even when the assert fails, so later tests still
        ' see 3DRX.
        Try
            edit = OpenNew(OpenList(), 1)
            Assert.Contains("Please enter a value for User Name field.", Answering(DialogResult.OK, Sub() Click(edit, "swButtonSave")).Single())
        Finally
            Sql("UPDATE online_vendor SET vendor_name = @p0 WHERE vendor_id = 1", "3DRX")
        End Try
        ' None of the three refused saves wrote a row.
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM online_interfaces")))
    End Sub

    <Fact>
    Public Sub EditLoadsTheLinkLockedAndSaveUpdatesIt()
        AddLink(7, 1, 1, 1, "ann", "pw", "ann@x.example")
        Dim list As ShowProviderForOnlineInterfaces = OpenList()
        ' The edit window comes up with the stored fields filled in, the vendor shown by name and
        ' the provider combo locked.
        SelectRow(list, 0)
        Click(list, "pbEdit")
        Dim edit As SetJsonStringForm = OpenForm(Of SetJsonStringForm)()
        Assert.Equal("ann 3DRX False", Find(Of swTextBox)(edit, "txtUserName").Text & " " & Find(Of swComboBox)(edit, "cmbVendor").Text & " " & Find(Of swComboBox)(edit, "cmbProvider").Enabled)
        Find(Of swTextBox)(edit, "txtUserName").Text = "annie"
        Click(edit, "swButtonSave")
        ' Counting and taking MAX of each column reads the single row in one query; the untouched
        ' e-mail keeps its stored value.
        Assert.Equal("1 annie ann@x.example", Scalar("SELECT CONCAT(COUNT(*), ' ', MAX(provider_user_name), ' ', MAX(email)) FROM online_interfaces"))
        ' Key 7 is kept, so the save updated the link instead of inserting one.
        Assert.Equal({"7|Baker|Ann|1|3DRX"}, Rows(list))
    End Sub

    <Fact>
    Public Sub ButtonsWithoutASelectedRowSayWhy()
        AddLink(1, 1, 1, 1, "ann", "pw", "ann@x.example")
        Dim list As ShowProviderForOnlineInterfaces = OpenList()
        ' All three clicks run under one Answering, so the boxes come back in click order; Launch
        ' reuses the Edit wording.
        Dim boxes As List(Of String) = Answering(DialogResult.OK, Sub()
                                                                       Click(list, "pbEdit")
                                                                       Click(list, "btnRemove")
                                                                       Click(list, "btLaunch")
                                                                   End Sub)
        Assert.Equal(3, boxes.Count)
        Assert.Contains("Please select a row before pressing Edit", boxes(0))
        Assert.Contains("Please select a row before pressing 'Remove'", boxes(1))
        Assert.Contains("Please select a row before pressing Edit", boxes(2))
        ' Edit must not open its window when no row is chosen.
        Assert.Empty(Application.OpenForms.OfType(Of SetJsonStringForm)())
    End Sub

    <Fact>
    Public Sub RemoveDeletesTheLinkOnlyWhenAnsweredYes()
        AddLink(1, 1, 1, 1, "ann", "pw", "ann@x.example")
        Dim list As ShowProviderForOnlineInterfaces = OpenList()
        SelectRow(list, 0)
        ' Answering No must leave the row in place.
        Assert.Contains("Do you wish to remove?", Answering(DialogResult.No, Sub() Click(list, "btnRemove")).Single())
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM online_interfaces")))
        ' Answering Yes deletes it, and the list is refreshed to empty.
        Answering(DialogResult.Yes, Sub() Click(list, "btnRemove"))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM online_interfaces")))
        Assert.Empty(Rows(list))
    End Sub

    <Fact>
    Public Sub TouchSmsLinkIsSavedOnceTheServiceKnowsTheCredentials()
        ' For vendor 3 the user name and password are sent as the token pair in Basic credentials,
        ' and the link is saved only once the service accepts them.
        Dim edit As SetJsonStringForm = OpenNew(OpenList(), 3)
        Find(Of swTextBox)(edit, "txtUserName").Text = "sampletoken"
        Find(Of swTextBox)(edit, "txtUserPassword").Text = "sampletokenid"
        Click(edit, "swButtonSave")
        Assert.Equal("sampletoken", Scalar("SELECT provider_user_name FROM online_interfaces WHERE vendor_id = 3"))
    End Sub

    <Fact>
    Public Sub RefusedTouchSmsCredentialsAreNotSaved()
        Dim edit As SetJsonStringForm = OpenNew(OpenList(), 3)
        Find(Of swTextBox)(edit, "txtUserName").Text = "sampletoken"
        ' The service refuses this token id with 401, which the form reports as a connection
        ' failure, and nothing is saved.
        Find(Of swTextBox)(edit, "txtUserPassword").Text = "wrong"
        Assert.Contains("Unable to connect to TouchSMS.", Answering(DialogResult.OK, Sub() Click(edit, "swButtonSave")).Single())
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM online_interfaces")))
    End Sub

    <Fact>
    Public Sub LaunchOpensTheAdminViewThatTheServiceReturns()
        AddLink(1, 1, 1, 1, "ann", "pw", "ann@x.example")
        Dim list As ShowProviderForOnlineInterfaces = OpenList()
        SelectRow(list, 0)
        ' Launch gets the admin view address from the service and opens VendorBrowser modally;
        ' Texts reads the browser's string fields, so the address shows up in the captured text.
        Assert.Contains("VendorBrowser | VendorBrowser | " & swglobals.g3DRXHost & "/TestService.svc/AdminView?practiceID=1&user=ann", Answering(DialogResult.OK, Sub() Click(list, "btLaunch")).Single())
        ' Out of test mode the software id and the service switch together.
        swglobals.g3DRXTestMode = False
        list = OpenList()
        SelectRow(list, 0)
        Assert.Contains("/PRDAPIService.svc/AdminView?", Answering(DialogResult.OK, Sub() Click(list, "btLaunch")).Single())
    End Sub

    <Fact>
    Public Sub LaunchSaysWhenTheOfficeIsIncompleteOrTheVendorNotImplemented()
        ' Link 1 sits in office 2, whose details fail the completeness check, and link 2 uses
        ' vendor 2, which Launch does not handle.
        AddLink(1, 2, 1, 1, "ann", "pw", "ann@x.example")
        AddLink(2, 1, 2, 2, Nothing, Nothing, Nothing)
        Dim list As ShowProviderForOnlineInterfaces = OpenList()
        Dim boxes As List(Of String) = Answering(DialogResult.OK, Sub()
                                                                       SelectRow(list, 0)
                                                                       Click(list, "btLaunch")
                                                                       SelectRow(list, 1)
                                                                       Click(list, "btLaunch")
                                                                   End Sub)
        Assert.Equal(2, boxes.Count)
        Assert.Contains("Office information is not complete.", boxes(0))
        Assert.Contains("This vendor is not yet implemented.", boxes(1))
        ' An unreachable service gives its message and opens no browser.
        swglobals.g3DRXHost = "http://127.0.0.1:1"
        ' Nothing is expected to listen on port 1 of the loopback address, so the request fails;
        ' the host stays changed for the rest of this test.
        boxes = Answering(DialogResult.OK, Sub()
                                               SelectRow(list, 0)
                                               Click(list, "btLaunch")
                                           End Sub)
        Assert.Contains("Error on web request", boxes.Single())
    End Sub

    <Fact>
    Public Sub VendorBrowserOffersEMailOnlyForAPatient()
        ' The second argument decides whether the e-mail button shows, 0 hiding it and 1 showing
        ' it; Back and Forward are clicked with no history behind them and only need to run
        ' without error.
        Dim browser As New VendorBrowser(swglobals.g3DRXHost & "/TestService.svc/PatientPortal?key=k", 0)
        browser.Show()
        Click(browser, "btnBack")
        Click(browser, "btnForward")
        Assert.False(Find(Of Button)(browser, "pbEmail").Visible)
        browser = New VendorBrowser(swglobals.g3DRXHost & "/TestService.svc/PatientPortal?key=k", 1)
        browser.Show()
        Assert.True(Find(Of Button)(browser, "pbEmail").Visible)
    End Sub

    <Fact>
    Public Sub EMailSendsThePatientTheirPortalAddress()
        ' The sent message is read back from the pickup folder named in the config's smtp section;
        ' old .eml files are deleted so Single sees only this test's message.
        Dim mail As String = CType(Configuration.ConfigurationManager.GetSection("system.net/mailSettings/smtp"), Net.Configuration.SmtpSection).SpecifiedPickupDirectory.PickupDirectoryLocation
        Directory.CreateDirectory(mail)
        For Each old As String In Directory.GetFiles(mail, "*.eml")
            File.Delete(old)
        Next
        Dim browser As New VendorBrowser(swglobals.g3DRXHost & "/TestService.svc/PatientPortal?key=k", 1)
        browser.Show()
        ' The mailed link carries a hashed key in place of the k from the browser's address.
        Click(browser, "pbEmail")
        Dim message As String = File.ReadAllText(Directory.GetFiles(mail, "*.eml").Single())
        Assert.Contains("To: gina.hall@patients.example", message)
        Assert.Contains(swglobals.g3DRXHost & "/TestService.svc/PatientPortal?key=" & swglobals.CreateHash("chirowrite1"), message)
        ' With the service unreachable, no mail goes out.
        swglobals.g3DRXHost = "http://127.0.0.1:1"
        Assert.Contains("Error on web request", Answering(DialogResult.OK, Sub() Click(browser, "pbEmail")).Single())
        ' Still one file: the failed request stopped the second mail.
        Assert.Single(Directory.GetFiles(mail, "*.eml"))
    End Sub

End Class
