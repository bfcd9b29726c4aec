' Tests the launcher's forms the way a user does: each test builds or opens forms, sets control
' values, clicks buttons, then reads the address box of the newest brwse or the data a local SMS
' gateway received. The constructor starts a timer that answers modal dialogs, and Dispose stops
' it and disposes every open form, so Opened in the next test sees only that test's forms. Opened
' returns the newest open form of a type. StartAndClick shows the main form and presses a ribbon
' button chosen by its label prefix.
Imports e_manage_Communicator_2

''' <summary>
''' Each job of the launcher, used from its form as a user uses it. Mono's WebBrowser runs on the
''' stand-in engine (stubs/BrowserEngine), so a page is checked by the address the browser shows.
''' </summary>
Public Class EmanageTests
    Implements IDisposable

    ''' <summary>
    ''' This is the prefix the WHOIS tool puts before an address. It is shared by the list, import
    ''' and browser tests.
    ''' </summary>
    Private Const sWhoIs As String = "http://www.dnsstuff.com/tools/whois.ch?ip="

    ''' <summary>
    ''' Presses the default button of every modal dialog, as a user presses Open or OK, so that
    ''' no test waits on one.
    ''' </summary>
    Private ReadOnly tmrDialogs As New Timer With {.Interval = 100}

    Public Sub New()
        ' The engine is chosen in the constructor, before any form with a browser is created.
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
        AddHandler tmrDialogs.Tick, Sub()
                                        ' The first modal form found has its AcceptButton pressed.
                                        ' A dialog reached this way needs an AcceptButton set, or
                                        ' the tick fails.
                                        Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                        If dlg IsNot Nothing Then dlg.AcceptButton.PerformClick()
                                    End Sub
        tmrDialogs.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrDialogs.Dispose()
        ' ToList takes a copy first, because disposing a form removes it from OpenForms during the
        ' loop.
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            frm.Dispose()
        Next
    End Sub

    Private Shared Function Opened(Of T As Form)() As T
        ' OpenForms lists forms in the order they opened, so Last is the newest. If no form of
        ' type T is open, the call throws and the test fails.
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    Private Shared Function StartAndClick(sButton As String) As Form2
        Dim frmMain As New Form2
        frmMain.Show()
        ' The match is on the start of the label, and First throws if no ribbon button matches.
        frmMain.RibbonBar1.Controls.OfType(Of Button)().First(Function(b) b.Text.StartsWith(sButton)).PerformClick()
        Return frmMain
    End Function

    <Fact>
    Public Sub CompanyLookupOpensTheListingsOfNameCityAndState()
        StartAndClick("Find Phone")
        Dim pb As PhoneBook = Opened(Of PhoneBook)()
        pb.TextBoxEx1.Text = "Acme Plumbing"
        pb.TextBoxEx2.Text = "San Jose"
        pb.TextBoxEx3.Text = "CA"
        pb.Button1.PerformClick()

        ' The three fields go into the query with spaces replaced by "+".
        Assert.Equal("http://yellowpages.superpages.com/listings.jsp?SRC=&STYPE=S&PG=L&CB=&R=N&C=&N=Acme+Plumbing&T=San+Jose&S=CA&PS=15&search=Find+It", Opened(Of brwse)().txtAddress.Text)
    End Sub

    <Fact>
    Public Sub ReversePhoneLookupSendsTheNumberFormattedWhenTheBoxIsLeft()
        StartAndClick("Find Phone")
        Dim pb As PhoneBook = Opened(Of PhoneBook)()
        ' Moving focus from the box to Button2 lets the box's leave handling reformat the number
        ' before the click. For example, "555.123.4567" becomes "(555) 123-4567".
        pb.TextBoxEx4.Focus()
        pb.TextBoxEx4.Text = "555.123.4567"
        pb.Button2.Focus()
        pb.Button2.PerformClick()

        Assert.Equal("(555) 123-4567", pb.TextBoxEx4.Text)
        Assert.Equal("http://find.person.superpages.com/search/Reverse_Phone?phone=(555) 123-4567", Opened(Of brwse)().txtAddress.Text)

        ' A leading country code 1 is not part of the number.
        pb.TextBoxEx4.Focus()
        ' "1-555-123-4567" drops its leading 1 and is formatted like the ten-digit number.
        pb.TextBoxEx4.Text = "1-555-123-4567"
        pb.Button2.Focus()
        Assert.Equal("(555) 123-4567", pb.TextBoxEx4.Text)
    End Sub

    <Fact>
    Public Sub AnSmsArrivesAtTheGatewayWithNumberCarrierAndText()
        Using gateway As New SmsGateway.Gateway(0, Nothing)
            ' The setting is pointed at the gateway before the SMS form is opened. Port 0 lets the
            ' gateway take a free port.
            e_manage_Communicator_2.My.MySettings.Default("SMSGatewayURL") = gateway.Url
            StartAndClick("Send SMS")
            Dim frmSMS As SMS = Opened(Of SMS)()
            frmSMS.Num1.Text = "555"
            frmSMS.Num2.Text = "123"
            frmSMS.Num3.Text = "4567"
            frmSMS.AxAeEntrybox4.SelectedItem = "Verizon"
            frmSMS.AxAeEntryBox3.Text = "Meet at 5 & bring the maps"
            frmSMS.btnSend.PerformClick()

            Dim msg As SmsGateway.SmsMessage = Assert.Single(gateway.Messages)
            ' The three parts arrive joined with dashes and the carrier arrives uppercased. The
            ' "&" in the text survives the trip to the gateway.
            Assert.Equal("555-123-4567", msg.Number)
            Assert.Equal("VERIZON", msg.Carrier)
            Assert.Equal("Meet at 5 & bring the maps", msg.Text)
            ' A successful send clears the three number boxes.
            Assert.Equal("", frmSMS.Num1.Text & frmSMS.Num2.Text & frmSMS.Num3.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AnSmsWithAShortNumberPartNoTextOrNoCarrierIsNotSent()
        Using gateway As New SmsGateway.Gateway(0, Nothing)
            e_manage_Communicator_2.My.MySettings.Default("SMSGatewayURL") = gateway.Url
            Dim frmSMS As New SMS
            frmSMS.Show()
            frmSMS.Num1.Text = "555"
            frmSMS.Num2.Text = "12"
            frmSMS.Num3.Text = "4567"
            frmSMS.AxAeEntryBox3.Text = "Hi"
            ' This first attempt has a two-digit middle part. Later attempts have no text, then no
            ' carrier, because a carrier is never selected on this form.
            frmSMS.btnSend.PerformClick()
            frmSMS.Num2.Text = "123"
            frmSMS.AxAeEntryBox3.Text = ""
            frmSMS.btnSend.PerformClick()
            frmSMS.AxAeEntryBox3.Text = "Hi"
            frmSMS.btnSend.PerformClick()

            Assert.Empty(gateway.Messages)
            ' None of the attempts succeeds, so Num1 keeps its value and the gateway receives
            ' nothing.
            Assert.Equal("555", frmSMS.Num1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ToolsListAddsThePrefixOfTheChosenToolAndProcessAllBrowsesIt()
        Dim frmTools As New IPTools
        frmTools.Show()
        frmTools.Num1.Text = "192.0.2.1"
        frmTools.ButtonX1.PerformClick()
        ' Checking CheckBoxX5 leaves CheckBoxX1 unchecked, and the second entry gets the lookup
        ' prefix instead of WHOIS.
        frmTools.CheckBoxX5.Checked = True
        frmTools.Num1.Text = "example.org"
        frmTools.ButtonX1.PerformClick()

        Assert.False(frmTools.CheckBoxX1.Checked)
        Assert.Equal({sWhoIs & "192.0.2.1", "http://www.dnsstuff.com/tools/lookup.ch?name=example.org"},
                     frmTools.ListViewEx1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        ' ButtonX2 opens the browser on the first entry and disables ButtonX3 while it is open.
        ' After the browser closes, ButtonX3 empties the list.
        frmTools.ButtonX2.PerformClick()
        Assert.Equal(sWhoIs & "192.0.2.1", Opened(Of brwse)().txtAddress.Text)
        Assert.False(frmTools.ButtonX3.Enabled)
        Opened(Of brwse)().Close()
        frmTools.ButtonX3.PerformClick()
        Assert.Equal(0, frmTools.ListViewEx1.Items.Count)
    End Sub

    ''' <summary>
    ''' Shows the tools list and opens its Excel import on hosts.xls, whose first row names the columns.
    ''' </summary>
    Private Shared Function OpenHostsImport(ByVal frmTools As IPTools) As ExcelImporter
        frmTools.Show()
        frmTools.ButtonX4.PerformClick()
        Dim frmImport As ExcelImporter = Opened(Of ExcelImporter)()
        frmImport.CheckBoxX1.Checked = True
        ' The file name is preset, and the timer presses the dialog's Open button, so ButtonX2
        ' loads this workbook.
        frmImport.OpenFileDialog1.FileName = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "hosts.xls")
        frmImport.ButtonX2.PerformClick()
        Return frmImport
    End Function

    <Fact>
    Public Sub ExcelImportFillsTheToolsListWithThePrefixedValuesOfAColumn()
        Dim frmTools As New IPTools
        Dim frmImport As ExcelImporter = OpenHostsImport(frmTools)
        ' Both sheets have a column Host: the column list is filled again for the second one.
        frmImport.AxAeEntrybox4.SelectedItem = "More"
        frmImport.AxAeEntrybox4.SelectedItem = "Hosts"
        frmImport.TextComboBox1.SelectedItem = "Host"
        frmImport.ButtonX1.PerformClick()

        ' The sheet's address row gets the WHOIS prefix and its name row gets the ptr prefix.
        Assert.Equal({sWhoIs & "192.0.2.10", "http://www.dnsstuff.com/tools/ptr.ch?ip=example.org"},
                     frmTools.ListViewEx1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub ExcelImportTakesABlankCellOfALookupColumnAsAnEmptyValue()
        Dim frmTools As New IPTools
        Dim frmImport As ExcelImporter = OpenHostsImport(frmTools)
        frmImport.AxAeEntrybox4.SelectedItem = "Hosts"
        frmImport.TextComboBox1.SelectedItem = "Host"
        ' As a sheet with a blank row below its hosts.
        CType(frmImport.GridEX1.DataSource, DataTable).Rows.Add()
        frmImport.ButtonX1.PerformClick()

        ' The blank row gives the ptr prefix with nothing after it, rather than an error or a
        ' skipped entry.
        Assert.Equal({sWhoIs & "192.0.2.10", "http://www.dnsstuff.com/tools/ptr.ch?ip=example.org", "http://www.dnsstuff.com/tools/ptr.ch?ip="},
                     frmTools.ListViewEx1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub BrowserGoesBackForwardHomeAndToItsSearchAndWhoIsPages()
        ' Mode 0 takes a start address and no list. Back returns to that address, but Home goes to
        ' about:blank.
        Dim frmBrowser As New brwse(0, "http://www.vendor-site.example/", Nothing)
        frmBrowser.Show()
        frmBrowser.txtAddress.Text = "http://example.org/"
        frmBrowser.btnGo.PerformClick()
        frmBrowser.btnBack.PerformClick()
        Assert.Equal("http://www.vendor-site.example/", frmBrowser.txtAddress.Text)
        frmBrowser.btnForward.PerformClick()
        Assert.Equal("http://example.org/", frmBrowser.txtAddress.Text)
        frmBrowser.btnHome.PerformClick()
        Assert.Equal("about:blank", frmBrowser.txtAddress.Text)
        frmBrowser.ButtonX4.PerformClick()
        ' ButtonX4 opens the search page, and the window title shows the address after the
        ' browser's name.
        Assert.Equal("e-manage Browser - http://www.yahoo.com/", frmBrowser.Text)
        frmBrowser.Num1.Text = "192.0.2.1"
        frmBrowser.ButtonX6.PerformClick()
        Assert.Equal(sWhoIs & "192.0.2.1", frmBrowser.txtAddress.Text)
        ' The WHOIS button goes to the prefix plus Num1 and is then disabled.
        Assert.False(frmBrowser.ButtonX6.Enabled)
    End Sub

    <Fact>
    Public Sub BrowserStepsThroughTheListAndStaysWithinItsEnds()
        Dim lvList As New DevComponents.DotNetBar.Controls.ListViewEx
        lvList.Items.AddRange({New ListViewItem("http://a.example/"), New ListViewItem("http://b.example/")})
        ' Mode 1 browses the given list. Pressing ButtonX2 at the first entry keeps ButtonX1
        ' usable. ButtonX1 then moves to the second entry and shows "2 of 2", and ButtonX2 moves
        ' back to the first.
        Dim frmBrowser As New brwse(1, "", lvList)
        frmBrowser.Show()
        frmBrowser.ButtonX2.PerformClick()
        Assert.True(frmBrowser.ButtonX1.Enabled)
        frmBrowser.ButtonX1.PerformClick()
        Assert.Equal("http://b.example/", frmBrowser.txtAddress.Text)
        Assert.Equal("2 of 2", frmBrowser.ProgressBarX1.Text)
        frmBrowser.ButtonX2.PerformClick()
        Assert.Equal("http://a.example/", frmBrowser.txtAddress.Text)
    End Sub

    <Fact>
    Public Sub VisitWebsiteOpensTheVendorPage()
        ' This opens the vendor page from the ribbon button's label prefix and checks the address
        ' the browser shows.
        StartAndClick("Visit Fabrikam")

        Assert.Equal("http://fabrikamlabs.example/index-1.html", Opened(Of brwse)().txtAddress.Text)
    End Sub
End Class
