''' <summary>
''' Drives the program's Windows Forms as a user would: it opens MainForm and the settings, global
''' settings and registration forms, sets their controls, presses buttons with PerformClick, then
''' checks the controls, the rows read back with Sql, the keys read with common.readKey and the IIS
''' node attributes. Dialogs raised by a click are met inside Answering, and the texts it returns
''' are what the tests compare. Each test runs after Prepare in the constructor, and Dispose closes
''' every form still open, so no form carries over into the next test.
''' </summary>
Public Class FormTests
    Implements IDisposable

    ' Controls touched off their own thread throw, as Windows Forms has it while debugging.
    Sub New()
        Prepare()
        Control.CheckForIllegalCrossThreadCalls = True
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        ' ToArray copies the forms first, because disposing a form takes it out of
        ' Application.OpenForms, which would change the collection while it is being enumerated.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Writes the day into T_Daily_BandWidth through Daily and into T_Monthly_BandWidth as well,
    ''' the monthly row dated that day at midnight in the yyyy-MM-dd 00:00:00 text form.
    ''' </summary>
    Private Sub Monthly(ByVal site As String, ByVal name As String, ByVal mb As Double, ByVal day As Date)
        Daily(site, name, mb, day)
        Sql(String.Format("insert into T_Monthly_BandWidth values('{0}','{1}',{2},'{3:yyyy-MM-dd} 00:00:00')", site, name, mb, day))
    End Sub

    ' The evaluation on the label and status bar; expired, the charts and Analyze are off.
    <Fact>
    Sub StartShowsEvaluation()
        ' A monthly row goes in before the form opens; on an empty T_Monthly_BandWidth, as
        ' EmptyDatabaseAndAnalyze shows, opening the main form asks to analyze instead.
        Monthly("W3SVC1", "Default Web Site", 1, Date.Today)
        Dim f As MainForm = OpenMain()
        Assert.Equal("Evaluation: 30 days left.", f.lblEval.Text)
        Assert.Equal("  Evaluation: 30 days left.", f.StatusBar1.Panels(1).Text)
        Assert.True(f.Charts.Enabled)
        ' The install date moves 31 days back, one day past the 30 left that the first form
        ' showed, and a second MainForm is shown to see the expired state.
        Install(Date.Today.AddDays(-31))
        Dim expired As New MainForm
        expired.Show()
        Assert.Equal("Evaluation expired. Please register the software.", expired.lblEval.Text)
        Assert.False(expired.Charts.Enabled Or expired.ChartsM.Enabled Or expired.btnExecute.Enabled)
    End Sub

    ' The sites with their columns, a red row, the count and the combo; sorting by a column.
    <Fact>
    Sub SitesList()
        Monthly("W3SVC1", "Default Web Site", 1, Date.Today)
        AddSite(2, "Another Site", "NCSA Common Log File Format", "False")
        Dim f As MainForm = OpenMain()
        WaitFor(Function() f.cmbDomains.Items.Count = 2)
        Assert.Equal("  Total domains: 2", f.StatusBar1.Panels(0).Text)
        Dim row As ListViewItem = f.lvDomainsData.Items(0)
        Assert.Equal({"Default Web Site", "True", "W3SVC1", "True", "W3C Extended Log File Format", WinDir & "\System32\LogFiles\W3SVC1"}, row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray())
        Assert.NotEqual(Drawing.Color.Red, row.ForeColor)
        Assert.Equal(Drawing.Color.Red, f.lvDomainsData.Items(1).ForeColor)
        ' OnColumnClick is protected on ListView, so it is called through reflection to raise
        ' ColumnClick for column 0 as a header click would.
        Dim click As Reflection.MethodInfo = GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        click.Invoke(f.lvDomainsData, {New ColumnClickEventArgs(0)})
        ' The first click sorts ascending and marks the header with "> ", so Another Site comes
        ' before Default Web Site.
        Assert.Equal("> Web Sites", f.lvDomainsData.Columns(0).Text)
        Assert.Equal("Another Site", f.lvDomainsData.Items(0).Text)
        click.Invoke(f.lvDomainsData, {New ColumnClickEventArgs(0)})
        Assert.Equal("< Web Sites", f.lvDomainsData.Columns(0).Text)
        Assert.Equal("Default Web Site", f.lvDomainsData.Items(0).Text)
    End Sub

    ' An empty database offers to analyze, and so does Analyze; each runs the console,
    ' and the controls come back when it ends.
    <Fact>
    Sub EmptyDatabaseAndAnalyze()
        ' 1048576 bytes is 1 MB, the total the monthly row must hold after the run.
        File.WriteAllText(Path.Combine(W3SVC1, "ex261201.log"), "#Fields: date sc-bytes" & vbCrLf & "2026-12-01 1048576" & vbCrLf)
        Dim f As MainForm = Nothing
        ' OpenMain runs inside Answering because the missing-data prompt comes while the form
        ' opens; answered Yes, it starts the console, and Analyze and Settings stay off until
        ' btnExecute comes back on.
        Dim texts As List(Of String) = Answering(DialogResult.Yes, Sub()
                                                                        f = OpenMain()
                                                                        Assert.False(f.btnExecute.Enabled Or f.MenuSettings.Enabled)
                                                                        WaitFor(Function() f.btnExecute.Enabled)
                                                                    End Sub)
        Assert.Contains("Bandwidth data is not available.", texts.Single())
        Assert.True(f.MenuSettings.Enabled And f.MenuItem7.Enabled)
        Assert.Equal(1.0, CDbl(Sql("select TotalBandWidth from T_Monthly_BandWidth")))
        ' The checkpoint keeps the first log's megabyte from being counted again, so this second
        ' megabyte in the same month lifts the monthly total from 1.0 to 2.0.
        File.WriteAllText(Path.Combine(W3SVC1, "ex261202.log"), "#Fields: date sc-bytes" & vbCrLf & "2026-12-02 1048576" & vbCrLf)
        texts = Answering(DialogResult.Yes, Sub()
                                                f.btnExecute.PerformClick()
                                                Assert.False(f.MenuItem7.Enabled)
                                                WaitFor(Function() f.btnExecute.Enabled)
                                            End Sub)
        Assert.Contains("Are you sure you want to analyze all log files?", texts.Single())
        Assert.True(f.MenuSettings.Enabled And f.MenuItem7.Enabled)
        Assert.Equal(2.0, CDbl(Sql("select TotalBandWidth from T_Monthly_BandWidth")))
    End Sub

    ' One site's and all sites' days between two dates, with the GB total in the title (five
    ' places below 1024 MB, two from it on); the input errors.
    <Fact>
    Sub DailyChart()
        ' Day −2 holds 1000 MB of W3SVC1; day −1 holds 30 MB of W3SVC1 and 1024 MB of W3SVC2,
        ' which gets its own T_domains row so that the combo lists two sites.
        Monthly("W3SVC1", "Default Web Site", 1000, Date.Today.AddDays(-2))
        Monthly("W3SVC1", "Default Web Site", 30, Date.Today.AddDays(-1))
        Monthly("W3SVC2", "Other", 1024, Date.Today.AddDays(-1))
        Sql("insert into T_domains(domainID,domainName) values('W3SVC2','Other')")
        Dim f As MainForm = OpenMain()
        WaitFor(Function() f.cmbDomains.Items.Count = 2)
        f.TabControl1.SelectedTab = f.Charts
        f.cmbDomains.SelectedIndex = 0
        f.dtpStartDate.Value = Date.Today.AddDays(-2)
        f.dtpEndDate.Value = Date.Today.AddDays(-2)
        ' Only day −2 is in range: 1000 / 1024 = 0.9765625 GB, under one GB, so it is shown to
        ' five places as 0.97656.
        f.btnDisplay.PerformClick()
        Assert.Equal("Default Web Site(0.97656 GB)", f.Chart1.Title)
        f.dtpEndDate.Value = Date.Today
        ' Through today W3SVC1 has 1000 + 30 = 1030 MB, and 1030 / 1024 ≈ 1.0059 GB is shown to
        ' two places as 1.01, with one point per day starting at day −2.
        f.btnDisplay.PerformClick()
        Assert.Equal("Default Web Site(1.01 GB)", f.Chart1.Title)
        Assert.Equal({1000.0, 30.0}, f.Chart1.Series(0).Points.Select(Function(p) p.YValue).ToArray())
        Assert.Equal(Date.Today.AddDays(-2), f.Chart1.Series(0).Points(0).XValue)
        f.chkAll.Checked = True
        ' With all sites, day −1 adds up to 30 + 1024 = 1054 MB, and 2054 / 1024 ≈ 2.006 GB is
        ' shown as 2.01.
        f.btnDisplay.PerformClick()
        Assert.Equal("Total Bandwidth: 2.01 GB", f.Chart1.Title)
        Assert.Equal({1000.0, 1054.0}, f.Chart1.Series(0).Points.Select(Function(p) p.YValue).ToArray())

        ' The three clicks raise one message each, in order: a range with no rows, an end date
        ' before the start, and no site selected while All is unchecked.
        Dim texts As List(Of String) = Answering(DialogResult.OK, Sub()
                                                                       f.dtpStartDate.Value = Date.Today.AddDays(-10)
                                                                       f.dtpEndDate.Value = Date.Today.AddDays(-9)
                                                                       f.btnDisplay.PerformClick()
                                                                       f.dtpEndDate.Value = Date.Today.AddDays(-11)
                                                                       f.btnDisplay.PerformClick()
                                                                       f.chkAll.Checked = False
                                                                       f.cmbDomains.SelectedIndex = -1
                                                                       f.dtpEndDate.Value = Date.Today
                                                                       f.btnDisplay.PerformClick()
                                                                   End Sub)
        Assert.Equal({"No data found for selected range.", "End date must be greater then Start date.", "Please Select Domain."}, texts.ToArray())
    End Sub

    ' Per-site totals over the range, largest first.
    <Fact>
    Sub MonthlyChart()
        ' W3SVC1 totals 100 + 100 = 200 MB and W3SVC2 300 MB; together 500 / 1024 = 0.48828125 GB,
        ' shown as 0.48828, with the larger Other first.
        Monthly("W3SVC1", "Default Web Site", 100, Date.Today.AddDays(-3))
        Monthly("W3SVC1", "Default Web Site", 100, Date.Today.AddDays(-2))
        Monthly("W3SVC2", "Other", 300, Date.Today.AddDays(-2))
        Dim f As MainForm = OpenMain()
        f.TabControl1.SelectedTab = f.ChartsM
        f.dtpStartMonth.Value = Date.Today.AddDays(-5)
        f.dtpEndMonth.Value = Date.Today
        f.btnDisplayMonth.PerformClick()
        Assert.Equal("Total Bandwidth: 0.48828 GB", f.Chart2.Title)
        Assert.Equal({"Other", "Default Web Site"}, f.Chart2.Series(0).Points.Select(Function(p) CStr(p.XValue)).ToArray())
    End Sub

    ' A double-click opens the site's settings; saved, they stay the site's own through a
    ' Global settings save and are the limit the console's check uses; a bad value is refused;
    ' Stop and Start act on the site.
    <Fact>
    Sub SiteSettings()
        Monthly("W3SVC1", "Default Web Site", 1, Date.Today)
        Dim main As MainForm = OpenMain()
        main.lvDomainsData.Items(0).Selected = True
        ' OnDoubleClick is protected on Control, so reflection raises the list's DoubleClick with
        ' the first row selected, and the dialog that opens is answered Cancel.
        Dim texts As List(Of String) = Answering(DialogResult.Cancel, Sub() GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.lvDomainsData, {EventArgs.Empty}))
        Assert.Equal("Settings for Default Web Site", texts.Single())
        Assert.Equal("W3SVC1", MainForm.strGlobalDomainID)

        Dim f As New SettingsForm
        f.Show()
        Assert.Equal("1000", f.txtTrafficLimit.Text)
        texts = Answering(DialogResult.OK, Sub()
                                               f.txtTrafficLimit.Text = "lots"
                                               f.btnSave.PerformClick()
                                           End Sub)
        Assert.Equal("Field must be numeric.", texts.Single())
        f.txtTrafficLimit.Text = "50"
        f.chkEnableTrafficLimit.Checked = True
        f.rbStop.Checked = True
        f.btnSave.PerformClick()
        Assert.True(f.IsDisposed)
        Dim g As New GlobalSettingsForm
        g.Show()
        g.btnSave.PerformClick()
        Assert.Equal(50.0, CDbl(Sql("select TrafficLimit from T_domains where domainID='W3SVC1'")))
        ' 104857600 bytes is 100 MB dated today, twice the 50 MB limit saved above, so the console
        ' run stops the site.
        File.WriteAllText(Path.Combine(W3SVC1, "ex261201.log"), "#Fields: date sc-bytes" & vbCrLf & Date.Today.ToString("yyyy-MM-dd") & " 104857600" & vbCrLf)
        Assert.Contains("Limit exceeded! Stopping website", RunConsole())
        Assert.Equal("4", Attribute("W3SVC/1", "ServerState"))

        f = New SettingsForm
        f.Show()
        f.btnStart.PerformClick()
        Assert.Equal("2", Attribute("W3SVC/1", "ServerState"))
        Assert.Equal("1", Attribute("W3SVC/1", "ServerAutoStart"))
        f.btnStop.PerformClick()
        Assert.Equal("4", Attribute("W3SVC/1", "ServerState"))
        Assert.Equal("0", Attribute("W3SVC/1", "ServerAutoStart"))
    End Sub

    ' Global settings load, refuse a notification text without its variables, save to
    ' Settings.xml, the sites that are not custom and the web interface's user, in any culture.
    <Fact>
    Sub GlobalSettings()
        ' W3SVC1 is inserted before the save and W3SVC2 and W3SVC3 after it, so the new default is
        ' checked both on existing rows and on later inserts.
        LiveBandWidthConsole.LogParser.insertDomain("W3SVC1", "Default Web Site")
        Dim f As New GlobalSettingsForm
        f.Show()
        Assert.Equal("localhost", f.txtSmtpServer.Text)
        Assert.Equal("admin", f.txtUid.Text)
        f.chkNotify.Checked = True
        f.txtNotification.Text = "$$domain_name$$ over $$traffic_limit$$"
        Dim texts As List(Of String) = Answering(DialogResult.OK, Sub() f.btnSave.PerformClick())
        Assert.Equal("$$traffic$$ variable must be exists", texts.Single())
        f.txtNotification.Text &= " $$traffic$$"
        ' Saved where 700,5 is 700.5; sites found later take that default too.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The save and both inserts run under de-DE, where the comma is the decimal sign; Finally
        ' restores the culture even when a step throws, so later tests keep their own number
        ' formatting.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            f.txtDefaultTrafficLimit.Text = "700,5"
            f.rbBoth.Checked = True
            f.txtUid.Text = "boss"
            f.btnSave.PerformClick()
            ' One site goes in through LiveBandWidth's LogParser and one through the console's,
            ' each at 700.5, so their sum is 1401.
            LiveBandWidth.LogParser.insertDomain("W3SVC2", "Other")
            LiveBandWidthConsole.LogParser.insertDomain("W3SVC3", "Third")
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal("700,5", common.readKey("DefaultTrafficLimit"))
        Assert.Equal("True", common.readKey("EnableNotify"))
        Assert.Equal(700.5, CDbl(Sql("select TrafficLimit from T_domains where domainID='W3SVC1'")))
        Assert.Equal(1401.0, CDbl(Sql("select sum(TrafficLimit) from T_domains where domainID<>'W3SVC1'")))
        ' rbBoth is stored as TrafficAction 2, the action that the console's check reports as
        ' Both.
        Assert.Equal(2L, CLng(Sql("select TrafficAction from T_domains where domainID='W3SVC1'")))
        Assert.Equal("boss", Sql("select uid from users"))
    End Sub

    ' The stored key and owner are shown; Register asks the validator, which refuses.
    <Fact>
    Sub Register()
        SetKey("LicenseKey", "AAAA-BBBB-CCCC-DDDD")
        SetKey("RegisterdOwner", "Owner")
        Dim f As New RegistrationForm
        f.Show()
        ' The key's third group, CCCC, is in the box named _txtOwnerKey_2, so the boxes count the
        ' groups from 0.
        Assert.Equal("CCCC", f._txtOwnerKey_2.Text)
        Assert.Equal("Owner", f.txtOwner.Text)
        Dim texts As List(Of String) = Answering(DialogResult.OK, Sub() f.cmdRegister.PerformClick())
        Assert.Equal("License key is invalid", texts.Single())
        Assert.Equal("Owner", common.readKey("RegisterdOwner"))
        f.Button1.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    ' About opens; Exit asks first.
    <Fact>
    Sub AboutAndExit()
        Monthly("W3SVC1", "Default Web Site", 1, Date.Today)
        Dim f As MainForm = OpenMain()
        Assert.Equal("About LiveBandWidth", Answering(DialogResult.OK, Sub() f.MenuItem5.PerformClick()).Single())
        Assert.True(File.Exists(Path.Combine(Base, "LiveBandwidth.chm")))
        ' Answered No, Exit leaves the form alive, so the same menu item can be clicked again and
        ' answered Yes.
        Assert.Equal("Are you sure you want to exit?", Answering(DialogResult.No, Sub() f.miClose.PerformClick()).Single())
        Assert.False(f.IsDisposed)
        Answering(DialogResult.Yes, Sub() f.miClose.PerformClick())
        Assert.True(f.IsDisposed)
    End Sub
End Class
