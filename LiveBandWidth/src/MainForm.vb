' Main window of a bandwidth reporting tool. On load it checks the evaluation state, then on a
' worker thread reads site information, fills the site list and domain box, and offers to run the
' log analyzer if the monthly table is empty. The analyzer is an external console program started
' on its own thread, and the Analyze controls stay disabled until it exits. The Display buttons
' query the daily bandwidth table through OleDb for a date range and bind the results to two
' charts, one per day and one per site. Worker threads change controls only through OnFormThread,
' which blocks until the form's thread has run the action.
Imports System.Diagnostics
Imports System.ComponentModel
Imports System.ServiceProcess
Imports Microsoft.Win32.Registry
Imports Microsoft.VisualBasic.Compatibility
Imports Dundas.Charting.WinControl

Public Class MainForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared, so the site picked by the last double-click can be read by other forms without a
    ''' reference to this one; both hold text taken from list columns.
    ''' </summary>
    Public Shared strGlobalDomain As String
    Public Shared strGlobalDomainID As String
    ''' <summary>
    ''' Holds the latest analyzer thread and is replaced on every start, while the starting controls
    ''' stay disabled until that run ends.
    ''' </summary>
    Dim trConsole As Threading.Thread
    ''' <summary>
    ''' Header that currently carries the "&gt; " or "&lt; " sort marker; Nothing until the first
    ''' column click.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    Dim trLoadSites As Threading.Thread

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread; Application.Run then pumps
    ''' messages until this form closes.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()

        Application.Run(New MainForm())
    End Sub
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' More than one process with this executable's name means another copy is running;
        ' ActivatePrevInstance is called, and Load then carries on regardless.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            ActivatePrevInstance("LiveBandWidth 2.0")
        End If

        Dim bolMsg As Boolean
        Dim intDate As Integer
        Dim msg As String = checkEvaluation()

        ' Only BAD sets bolMsg, which further down stops site loading and disables the chart tabs
        ' and Analyze.
        Select Case msg
            Case "OK"
                bolMsg = False
                lblEval.Visible = False
                StatusBar1.Panels(1).Text = "  Registered version."

            Case "BAD"
                bolMsg = True
                lblEval.Text = "Evaluation expired. Please register the software."
                StatusBar1.Panels(1).Text = "  Evaluation expired. Please register the software."
            Case Else

                ' Any other answer is split on hyphens, and its second part is read as days used
                ' out of 30: with 12 there, both labels read 18 days left. The answer must
                ' therefore contain a hyphen followed by a number.
                intDate = Split(msg, "-")(1)
                bolMsg = False
                lblEval.Text = "Evaluation: " & 30 - intDate & " days left."
                StatusBar1.Panels(1).Text = "  Evaluation: " & 30 - intDate & " days left."
        End Select

        ' Default ranges: the daily chart covers the last seven days up to today, and the monthly
        ' chart one month back up to today.
        dtpStartDate.Value = DateTime.Now.AddDays(-7)
        dtpEndDate.Value = DateTime.Now.AddDays(0)

        dtpStartMonth.Value = DateTime.Now.AddMonths(-1)
        dtpEndMonth.Value = DateTime.Now.AddDays(0)


        If bolMsg = False Then
            ' Site loading runs on its own thread. LoadData hands each change of a control, and
            ' at its end CheckData, to the form's thread through OnFormThread.
            trLoadSites = New Threading.Thread(AddressOf LoadData)
            trLoadSites.Start()
        Else
            ' With an ended evaluation nothing is loaded, so the loading label is hidden here
            ' instead of by LoadData.
            Charts.Enabled = False
            ChartsM.Enabled = False
            btnExecute.Enabled = False
            lblLoading.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Counts the monthly table and, when it is empty, offers to start the analyzer; LoadData calls
    ''' it last, on the form's thread.
    ''' </summary>
    Public Sub CheckData()
        Dim objectDatabase As New database

        Dim sql As String = "select count(*) as totalRecords from T_monthly_bandwidth"
        objectDatabase.open()
        Dim returnValue As Object = objectDatabase.ExecuteScalar(sql)
        objectDatabase.Close()
        Try
            ' ExecuteScalar may return DBNull; any value that fails to convert counts as zero, so
            ' an unreadable count also leads to the prompt.
            returnValue = Convert.ToDouble(returnValue)
        Catch ex As Exception
            returnValue = 0
        End Try

        If returnValue = 0 Then
            Dim strMessage As String = "Bandwidth data is not available." & vbCrLf
            strMessage += "Please Click 'yes' to analyze log files now and a "
            strMessage += "new window will appear." & vbCrLf
            strMessage += "Please don't close this window until it disappear."

            ' Runs on the form's thread, so the form can own the message box; answering No leaves
            ' the charts without data until Analyze is used.
            Dim response As Integer = MessageBox.Show(Me, strMessage, "LiveBandWidth", MessageBoxButtons.YesNo)
            If response = DialogResult.No Then
                Exit Sub
            End If
            ' Analyze, Settings and the File menu's Analyze stay disabled while the analyzer runs.
            ' executeConsole re-enables them in its Finally block, even if Shell fails.
            btnExecute.Enabled = False
            MenuSettings.Enabled = False
            MenuItem7.Enabled = False
            ' A separate thread is needed because executeConsole blocks until the console program
            ' exits.
            trConsole = New Threading.Thread(AddressOf executeConsole)
            trConsole.Start()
        End If

    End Sub
    ''' <summary>
    ''' Column 0 holds the site name and column 2 the identifier, in the order LoadData adds
    ''' subitems. The shared fields pass the chosen site to SettingsForm.
    ''' </summary>
    Private Sub lvDomainsData_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDomainsData.DoubleClick
        ' Uses the first selected row; with no row selected, the index lookup throws.
        Dim index As Integer = lvDomainsData.SelectedIndices(0)
        Dim strDomain As String = lvDomainsData.Items(index).SubItems(0).Text
        strGlobalDomainID = lvDomainsData.Items(index).SubItems(2).Text
        strGlobalDomain = strDomain

        Dim nf As New SettingsForm
        nf.ShowDialog()

    End Sub
    ''' <summary>
    ''' The marker in the header text also stores the current order. Clicking a column once gives
    ''' "&gt; X" (ascending), again "&lt; X" (descending), and again "&gt; X". Clicking another
    ''' column strips the old marker and starts the new column ascending.
    ''' </summary>
    Private Sub lvDomainsData_ColumnClick(ByVal sender As Object, _
        ByVal e As ColumnClickEventArgs) _
        Handles lvDomainsData.ColumnClick

        ' Get the new sorting column. 
        Dim curr_column As ColumnHeader = lvDomainsData.Columns(e.Column)

        ' Figure out the new sorting order. 
        Dim sort_order As SortOrder
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending. 
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column. 
            If curr_column.Equals(m_SortingColumn) Then
                ' Same column. Switch the sort order. 
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending. 
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator. 
            m_SortingColumn.Text = _
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order. 
        m_SortingColumn = curr_column
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        lvDomainsData.ListViewItemSorter = New _
            ListViewComparer(e.Column, sort_order)

        ' Sort. 
        lvDomainsData.Sort()
    End Sub
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim nf As New GlobalSettingsForm
        nf.ShowDialog()
    End Sub
    ''' <summary>
    ''' Runs on trLoadSites. Every control change goes through OnFormThread, which waits for the
    ''' form's thread, so the lambdas capturing item, intCo and objectDataReader read the values of
    ''' the current pass, not later ones.
    ''' </summary>
    Private Sub LoadData()

        Dim objMetaBase As New iisMetaBase
        Dim dsHosts As DataSet, sql As String
        Dim item As ListViewItem
        Dim statusEnabled As String = "true"
        Dim intCo As Integer = 0
        Dim intStatus As Integer = 1

        ' One row per site. Subitems are added in a fixed order: name, logging text, identifier,
        ' LogExtFileBytesSent, LogFormat, LogDir; the double-click handler relies on this for
        ' column 2.
        dsHosts = objMetaBase.getSitesInfo()

        With dsHosts.Tables(0)
            For intCo = 0 To .Rows.Count - 1
                ' The status flags are reset for each row, so one red site does not colour the
                ' next.
                intStatus = 1
                statusEnabled = "true"
                item = New ListViewItem
                item.SubItems(0).Text = .Rows(intCo).Item("domainName")
                ' Logging 0 shows False and marks the row; 1 shows True; any other value shows
                ' Error without marking the row.
                Select Case .Rows(intCo).Item("Logging")
                    Case 0
                        intStatus = 0
                        item.SubItems.Add("False")
                    Case 1
                        item.SubItems.Add("True")
                    Case Else
                        item.SubItems.Add("Error")

                End Select


                item.SubItems.Add(.Rows(intCo).Item("domainID"))
                item.SubItems.Add(.Rows(intCo).Item("LogExtFileBytesSent"))

                item.SubItems.Add(.Rows(intCo).Item("LogFormat"))
                item.SubItems.Add(.Rows(intCo).Item("LogDir"))

                ' A site is drawn red when logging is off or LogExtFileBytesSent is False.
                If .Rows(intCo).Item("LogExtFileBytesSent") = False Then
                    statusEnabled = "false"
                End If
                OnFormThread(Sub() lvDomainsData.Items.Add(item))
                If intStatus = 0 Or statusEnabled = "false" Then
                    ' Items(intCo) is the item just added only if the list was empty before the
                    ' loop, so that row index and item index match.
                    OnFormThread(Sub() lvDomainsData.Items(intCo).ForeColor = Color.Red)
                End If
                insertDomain(.Rows(intCo).Item("domainID"), .Rows(intCo).Item("domainName"))

            Next

        End With
        OnFormThread(Sub() lblLoading.Visible = False)

        ' The total counts every site row, including red ones.
        OnFormThread(Sub() StatusBar1.Panels(0).Text = "  Total domains: " & dsHosts.Tables(0).Rows.Count)

        Dim objectDatabase As New database, objectDataReader

        ' The domain box is filled from T_domains, sorted by name, not from the site rows above.
        sql = "select domainName from T_domains order by domainname"
        objectDatabase.open()
        objectDataReader = objectDatabase.ExecuteReader(sql)
        While objectDataReader.read
            OnFormThread(Sub() cmbDomains.Items.Add(objectDataReader("domainName")))
        End While
        objectDatabase.Close()

        ' Last step, run once the list and the domain box are filled.
        OnFormThread(AddressOf CheckData)

    End Sub
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Dim strMessage As String = "Are you sure you want to analyze all log files?" & vbCrLf
        strMessage += "By choosing 'yes' a new window will appear" & vbCrLf
        strMessage += "Please don't close this window until it disappear." & vbCrLf

        Dim response As Integer = MessageBox.Show(strMessage, "LiveBandWidth", MessageBoxButtons.YesNo)
        If response = DialogResult.No Then
            Exit Sub
        End If

        ' Same start sequence as CheckData and MenuItem7_Click: disable the controls, then run
        ' executeConsole on its own thread, which re-enables them.
        btnExecute.Enabled = False
        MenuSettings.Enabled = False
        MenuItem7.Enabled = False
        trConsole = New Threading.Thread(AddressOf executeConsole)
        trConsole.Start()

    End Sub
    ''' <summary>
    ''' Shell waits for the console to exit, which blocks this worker thread. The controls are
    ''' therefore re-enabled, on the form's thread, only when the analyzer has finished.
    ''' </summary>
    Public Sub executeConsole()
        ' The text after the program name is passed to that program as an argument.
        Const strFileName As String = "LiveBandWidthConsole.exe wait"

        Try
            ' With Wait set to True, Shell returns only after the console process ends.
            Call Shell(strFileName, AppWinStyle.NormalFocus, True)
        Catch err As Exception
            ' Errors are only logged; the user sees the controls come back without any message.
            writeLog(err.Message)

        Finally
            OnFormThread(Sub()
                             btnExecute.Enabled = True
                             MenuSettings.Enabled = True
                             MenuItem7.Enabled = True
                         End Sub)

        End Try

    End Sub
    ''' <summary>
    ''' Runs action on the form's thread and waits for it; nothing once the form is closed.
    ''' BeginInvoke, not Invoke: Mono raises Load while the form's handle is still being made, and
    ''' an Invoke from LoadData's thread then runs on that thread.
    ''' </summary>
    Private Sub OnFormThread(ByVal action As MethodInvoker)
        ' Called from a worker thread, EndInvoke blocks it until the action has run on the form's
        ' thread, so the worker's next step sees the control already changed.
        If Not IsDisposed Then EndInvoke(BeginInvoke(action))
    End Sub

    ''' <summary>
    ''' Draws the daily chart with three queries on one connection: a row count, a grand total for
    ''' the title, and the rows to plot.
    ''' </summary>
    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
        ' Days between the two pickers: equal dates give 0 and pass, so only an end before the
        ' start is refused.
        If DateDiff(DateInterval.Day, dtpStartDate.Value, dtpEndDate.Value) < 0 Then
            MessageBox.Show("End date must be greater then Start date.", "Input error", MessageBoxButtons.OK)
            Exit Sub
        End If

        If cmbDomains.Text = "" And chkAll.Checked = False Then
            MessageBox.Show("Please Select Domain.", "Input error", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' $$PATH$$ in the stored string is replaced by the program folder, so a database there can
        ' be named relative to the program.
        strConnString = readKey("ConnectionString")
        strConnString = Replace(strConnString, "$$PATH$$", AppDomain.CurrentDomain.BaseDirectory)
        Dim intCount As Integer = 0
        Dim odb As New OleDb.OleDbConnection(strConnString)
        Dim strWhere As String, odGroupBy As String
        ' For one site, strWhere adds the domain condition. For all sites it stays Nothing, which
        ' VB concatenates as an empty string, and odGroupBy groups the sum by day.
        If chkAll.Checked = False Then
            strWhere = "domainName=@domainName AND "
        Else
            odGroupBy = " Group By logDate"

        End If

        ' Re-enabled in each Finally below, which runs even when a Catch leaves through Exit Sub.
        btnDisplay.Enabled = False

        Dim sql As String = "select count(logDate) from T_Daily_BandWidth where  " & strWhere & " logDate BETWEEN @startDate AND @EndDate "
        Dim objectCommand As OleDb.OleDbCommand
        Try
            odb.Open()
            objectCommand = New OleDb.OleDbCommand(sql, odb)
            ' OleDb binds parameters by position, not by name, so @domainName must be added before
            ' the two dates, matching its place in the SQL.
            With objectCommand.Parameters
                If chkAll.Checked = False Then
                    .Add("@domainName", OleDb.OleDbType.VarWChar) : .Item("@domainName").Value = cmbDomains.Text
                End If
                .Add("@startDate", OleDb.OleDbType.Date) : .Item("@startDate").Value = dtpStartDate.Value.ToShortDateString
                .Add("@EndDate", OleDb.OleDbType.Date) : .Item("@EndDate").Value = dtpEndDate.Value.ToShortDateString
            End With
            intCount = CInt(objectCommand.ExecuteScalar())

        Catch err As Exception
            MessageBox.Show("An Error occured" & vbCrLf & err.Message, "error", MessageBoxButtons.OK)
            Exit Sub
        Finally
            odb.Close()
            btnDisplay.Enabled = True

        End Try
        ' Same filter as the count; the sum gives the total shown in the chart title.
        sql = "select sum(TotalBandwidth) as totalB from T_Daily_BandWidth where  " & strWhere & "  logDate BETWEEN @startDate AND @EndDate "
        Dim objectCommand2 As OleDb.OleDbCommand, objReturned2 As Object
        Try
            odb.Open()
            objectCommand2 = New OleDb.OleDbCommand(sql, odb)
            With objectCommand2.Parameters
                If chkAll.Checked = False Then
                    .Add("@domainName", OleDb.OleDbType.VarWChar) : .Item("@domainName").Value = cmbDomains.Text
                End If
                .Add("@startDate", OleDb.OleDbType.Date) : .Item("@startDate").Value = dtpStartDate.Value.ToShortDateString
                .Add("@EndDate", OleDb.OleDbType.Date) : .Item("@EndDate").Value = dtpEndDate.Value.ToShortDateString
            End With
            objReturned2 = objectCommand2.ExecuteScalar()

        Catch err As Exception
            MessageBox.Show("An Error occured" & vbCrLf & err.Message, "error", MessageBoxButtons.OK)
            Exit Sub
        Finally
            odb.Close()
            btnDisplay.Enabled = True

        End Try

        Try
            ' A range with no rows sums to DBNull, which fails CDbl and becomes 0.
            objReturned2 = CDbl(objReturned2)
        Catch err As Exception
            objReturned2 = 0.0
        End Try
        ' The count is checked only after both queries have run.
        If intCount = 0 Then
            MessageBox.Show("No data found for selected range.", "Input error", MessageBoxButtons.OK)
            Exit Sub
        End If
        ' For one site, each day is its own row; for all sites, rows are summed per logDate so
        ' each day appears once.
        If chkAll.Checked = False Then
            sql = "select TotalBandWidth as TotalBandWidth,logDate " & _
                             " from T_Daily_Bandwidth where  " & strWhere & " logDate BETWEEN @startDate AND @EndDate"
        Else
            sql = "select Sum(TotalBandWidth) as TotalBandWidth,logDate " & _
                             " from T_Daily_Bandwidth where  logDate BETWEEN @startDate AND @EndDate " & odGroupBy
        End If

        Dim objectCommand3 As OleDb.OleDbCommand
        Dim myTable As DataTable
        Dim dAdapter As OleDb.OleDbDataAdapter

        Try
            odb.Open()
            objectCommand3 = New OleDb.OleDbCommand(sql, odb)
            With objectCommand3.Parameters
                If chkAll.Checked = False Then
                    .Add("@domainName", OleDb.OleDbType.VarWChar) : .Item("@domainName").Value = cmbDomains.Text
                End If
                .Add("@startDate", OleDb.OleDbType.Date) : .Item("@startDate").Value = dtpStartDate.Value.ToShortDateString
                .Add("@EndDate", OleDb.OleDbType.Date) : .Item("@EndDate").Value = dtpEndDate.Value.ToShortDateString
            End With

            myTable = New DataTable
            dAdapter = New OleDb.OleDbDataAdapter
            dAdapter.SelectCommand = objectCommand3
            dAdapter.Fill(myTable)

            Dim intCo As Integer, acctotal As Double
            Dim showTable As DataView
            ' Rounds each value to two decimals and stores it back, for example 12.3456 becomes
            ' 12.35.
            For intCo = 0 To myTable.Rows.Count - 1
                acctotal = FormatNumber(myTable.Rows(intCo).Item("TotalBandWidth"), 2)
                myTable.Rows(intCo).Item("TotalBandWidth") = acctotal
            Next

            showTable = myTable.DefaultView
            ' The title shows the sum divided by 1024. Totals under 1024 keep five decimals so
            ' small ones do not round to zero: 10 gives 0.00977, while 2048 gives 2.00.
            If objReturned2 < 1024 Then
                displayChart(showTable, FormatNumber(objReturned2 / 1024, 5))
            Else
                displayChart(showTable, FormatNumber(objReturned2 / 1024, 2))
            End If
        Catch err As Exception
            MessageBox.Show("An Error occured" & vbCrLf & err.Message, "error", MessageBoxButtons.OK)
            Exit Sub
        Finally
            odb.Close()
            btnDisplay.Enabled = True

        End Try
    End Sub
    ''' <summary>
    ''' dr is the DataView built by the caller; X comes from logDate and Y from TotalBandWidth. The
    ''' chart stays hidden while its points are replaced.
    ''' </summary>
    Private Sub displayChart(ByVal dr As Object, ByVal TotalBandwidth As Double)
        Chart1.Visible = False
        Chart1.Series(0).Points.Clear()
        If chkAll.Checked = False Then
            Chart1.Title = cmbDomains.Text & "(" & TotalBandwidth & " GB)"
        Else
            Chart1.Title = "Total Bandwidth: " & TotalBandwidth & " GB"
        End If
        Chart1.Series(0).Points.DataBindXY(dr, "logDate", dr, "TotalBandWidth")
        Chart1.Visible = True
    End Sub

    Private Sub miClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miClose.Click

        ' Closes only on Yes; any other answer leaves the form open.
        If MessageBox.Show("Are you sure you want to exit?", "LiveBandWidth", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            Close()
        End If


    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim nf As New AboutForm

        nf.ShowDialog()
    End Sub

    ''' <summary>
    ''' While all sites are chosen, the domain box is disabled and btnDisplay_Click ignores its
    ''' text.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        If chkAll.Checked = True Then
            cmbDomains.Enabled = False
        Else
            cmbDomains.Enabled = True
        End If
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim nf As New RegistrationForm

        nf.ShowDialog()

    End Sub

    ''' <summary>
    ''' Draws the per-site chart for the month pickers over all sites, with no site choice and no
    ''' count check, so an empty range gives an empty chart titled 0 GB.
    ''' </summary>
    Private Sub btnDisplayMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayMonth.Click

        If DateDiff(DateInterval.Day, dtpStartMonth.Value, dtpEndMonth.Value) < 0 Then
            MessageBox.Show("End date must be greater then Start date.", "Input error", MessageBoxButtons.OK)
            Exit Sub
        End If


        strConnString = readKey("ConnectionString")
        strConnString = Replace(strConnString, "$$PATH$$", AppDomain.CurrentDomain.BaseDirectory)
        Dim intCount As Integer = 0
        Dim odb As New OleDb.OleDbConnection(strConnString), myTable As DataTable
        myTable = New DataTable


        ' Grand total of every site in the range, used only for the title.
        Dim sql As String = "select sum(TotalBandwidth) as totalB from T_Daily_BandWidth where  logDate BETWEEN @startDate AND @EndDate "
        Dim objectCommand As OleDb.OleDbCommand, objReturned As Object
        Try
            odb.Open()
            objectCommand = New OleDb.OleDbCommand(sql, odb)
            With objectCommand.Parameters
                .Add("@startDate", OleDb.OleDbType.Date) : .Item("@startDate").Value = dtpStartMonth.Value.ToShortDateString
                .Add("@EndDate", OleDb.OleDbType.Date) : .Item("@EndDate").Value = dtpEndMonth.Value.ToShortDateString
            End With
            objReturned = objectCommand.ExecuteScalar()

        Catch err As Exception
            MessageBox.Show("An Error occured" & vbCrLf & err.Message, "error", MessageBoxButtons.OK)
            Exit Sub
        Finally
            odb.Close()
            btnDisplay.Enabled = True

        End Try

        Try
            objReturned = CDbl(objReturned)
        Catch err As Exception
            objReturned = 0.0
        End Try


        ' One row per domain, holding its summed bandwidth.
        sql = "select Sum(TotalBandWidth) as TotalBandWidth,DomainName " & _
                         " from T_Daily_BandWidth where  logDate BETWEEN @startDate AND @EndDate Group By DomainName "
        Dim objectCommand3 As OleDb.OleDbCommand
        Dim dAdapter As OleDb.OleDbDataAdapter

        Try
            odb.Open()
            objectCommand3 = New OleDb.OleDbCommand(sql, odb)
            With objectCommand3.Parameters
                .Add("@startDate", OleDb.OleDbType.Date) : .Item("@startDate").Value = dtpStartMonth.Value.ToShortDateString
                .Add("@EndDate", OleDb.OleDbType.Date) : .Item("@EndDate").Value = dtpEndMonth.Value.ToShortDateString
            End With

            dAdapter = New OleDb.OleDbDataAdapter
            dAdapter.SelectCommand = objectCommand3
            dAdapter.Fill(myTable)

            Dim showTable As DataView = myTable.DefaultView
            ' Sorting the view puts the largest site first on the chart; the rounding loop below
            ' edits the table rows, and the view reflects those edits.
            showTable.Sort = "TotalBandWidth DESC"
            Dim intCo As Integer, acctotal As Double
            For intCo = 0 To myTable.Rows.Count - 1
                acctotal = FormatNumber(myTable.Rows(intCo).Item("TotalBandWidth"), 2)
                myTable.Rows(intCo).Item("TotalBandWidth") = acctotal
            Next

            ' Same GB rule as the daily chart: totals under 1024 keep five decimals.
            If objReturned < 1024 Then
                displayMonthlyChart(showTable, FormatNumber(objReturned / 1024, 5))
            Else
                displayMonthlyChart(showTable, FormatNumber(objReturned / 1024, 2))
            End If
        Catch err As Exception
            MessageBox.Show("An Error occured" & vbCrLf & err.Message, "error", MessageBoxButtons.OK)
            Exit Sub
        Finally
            odb.Close()
            btnDisplayMonth.Enabled = True

        End Try

    End Sub
    ''' <summary>
    ''' Bound from the sorted view, so the X labels are domain names in descending order of
    ''' bandwidth.
    ''' </summary>
    Private Sub displayMonthlyChart(ByVal dr As Data.DataView, ByVal TotalBandwidth As Double)

        Chart2.Series(0).Points.Clear()
        Chart2.Title = "Total Bandwidth: " & TotalBandwidth & " GB"
        Chart2.Series(0).Points.DataBindXY(dr, "DomainName", dr, "TotalBandWidth")
        ' The X axis shows only the range 0 to 5 at first. The other sites are reached with the
        ' 15-pixel scrollbar.
        Chart2.ChartAreas("Default").AxisX.View.Zoom(0, 5)
        Chart2.ChartAreas("Default").AxisX.ScrollBar.Size = 15
        Chart2.Visible = False
        Chart2.Visible = True


    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        ' The help file is expected next to the program; the return value of OpenDocument is
        ' ignored.
        Dim docName As String = AppDomain.CurrentDomain.BaseDirectory & "LiveBandwidth.chm"

        OpenDocument(docName)

    End Sub
    ''' <summary>
    ''' Hands the path to Process.Start, which opens it with the program registered for its type.
    ''' Returns True if that call does not throw, False otherwise.
    ''' </summary>
    Public Function OpenDocument(ByVal DocName As String) As Boolean

        Try
            Process.Start(DocName)
            OpenDocument = True

        Catch err As Exception
            OpenDocument = False
        End Try

    End Function

    ''' <summary>
    ''' Same confirmation and start sequence as btnExecute_Click.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim strMessage As String = "Are you sure you want to analyze all log files?" & vbCrLf
        strMessage += "By choosing 'yes' a new window will appear" & vbCrLf
        strMessage += "Please don't close this window until it disappear." & vbCrLf

        Dim response As Integer = MessageBox.Show(strMessage, "LiveBandWidth", MessageBoxButtons.YesNo)
        If response = DialogResult.No Then
            Exit Sub
        End If
        btnExecute.Enabled = False
        MenuSettings.Enabled = False
        MenuItem7.Enabled = False
        trConsole = New Threading.Thread(AddressOf executeConsole)
        trConsole.Start()

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        ' Process.Start opens the address with the system's default handler.
        Process.Start("www.vendor-store.example")

    End Sub
End Class
