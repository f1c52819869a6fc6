''' <summary>
''' One site's own settings, for the site MainForm's list passes in strGlobalDomain and
''' strGlobalDomainID. Saving marks the site isCustom, so Global settings leave it alone.
''' </summary>
Public Class SettingsForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call builds a new, unopened connection, and callers open and close it themselves.
    ''' $$PATH$$ in the configured string becomes the application folder, so a database file can sit
    ''' beside the program.
    ''' </summary>
    Private Function Connect() As OleDb.OleDbConnection
        Return New OleDb.OleDbConnection(Replace(readKey("ConnectionString"), "$$PATH$$", AppDomain.CurrentDomain.BaseDirectory))
    End Function

    Private Sub SettingsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Settings for " & MainForm.strGlobalDomain

        Dim dt As New DataTable
        Dim odb As OleDb.OleDbConnection = Connect()
        ' The site is matched by both ID and name, the same pair that identifies its row in
        ' T_domains.
        Dim cmd As New OleDb.OleDbCommand("select logDeleteDays,EnableTrafficLimit,TrafficLimit,TrafficAction,BillingCycleDay from T_domains where domainID=@domainID AND domainName=@domainName", odb)
        cmd.Parameters.Add("@domainID", MainForm.strGlobalDomainID)
        cmd.Parameters.Add("@domainName", MainForm.strGlobalDomain)
        Dim da As New OleDb.OleDbDataAdapter
        da.SelectCommand = cmd
        Try
            odb.Open()
            da.Fill(dt)
        Finally
            odb.Close()
        End Try

        ' Only the first row is read, so the site's row must already exist.
        With dt.Rows(0)
            txtlogDeleteDays.Text = .Item("logDeleteDays")
            ' A stored 1 checks the box, and any other value leaves it clear.
            chkEnableTrafficLimit.Checked = (.Item("EnableTrafficLimit") = 1)
            txtTrafficLimit.Text = .Item("TrafficLimit")
            txtBillingCycleDay.Text = .Item("BillingCycleDay")
            ' Code 1 means stop, 2 means notify and stop, and anything else means notify only.
            ' btnSave_Click writes the same codes back.
            Select Case .Item("TrafficAction")
                Case 1
                    Me.rbStop.Checked = True
                Case 2
                    Me.rbBoth.Checked = True
                Case Else
                    Me.rbNotify.Checked = True
            End Select
        End With
    End Sub

    ''' <summary>
    ''' The checks run in field order. The first one that fails focuses its field and returns before
    ''' any database change.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim TrafficAction As Integer

        If Not IsNumeric(txtlogDeleteDays.Text) Then
            MsgBox("Field must be numeric")
            txtlogDeleteDays.Focus()
            Exit Sub
        End If

        If CInt(txtlogDeleteDays.Text) < 1 Then
            MsgBox("Value must be greater then zero.")
            txtlogDeleteDays.Focus()
            Exit Sub
        End If

        If Not IsNumeric(txtTrafficLimit.Text) Then
            MsgBox("Field must be numeric.")
            txtTrafficLimit.Focus()
            Exit Sub
        End If

        ' CInt rounds before the comparison, so 0.4 becomes 0 and is rejected, while 0.6 becomes 1
        ' and passes. The saved value uses CDbl, so 0.6 itself is stored.
        If CInt(txtTrafficLimit.Text) < 1 Then
            MsgBox("Value must be greater then zero.")
            txtTrafficLimit.Focus()
            Exit Sub
        End If

        If Not IsNumeric(txtBillingCycleDay.Text) Then
            MsgBox("Field must be numeric.")
            txtBillingCycleDay.Focus()
            Exit Sub
        End If

        ' Only days 1 through 28 pass, so the cycle day exists in every month.
        If CInt(txtBillingCycleDay.Text) < 1 Or CInt(txtBillingCycleDay.Text) > 28 Then
            MsgBox("Value must be greater then 0 and smaller the 28.")
            txtBillingCycleDay.Focus()
            Exit Sub
        End If

        ' TrafficAction starts at 0, so when neither rbStop nor rbBoth is checked, the notify-only
        ' code 0 is saved.
        If Me.rbStop.Checked = True Then TrafficAction = 1
        If Me.rbBoth.Checked = True Then TrafficAction = 2

        Dim odb As OleDb.OleDbConnection = Connect()
        Dim cmd As New OleDb.OleDbCommand("Update T_domains set logDeleteDays=@logDeleteDays,EnableTrafficLimit=@EnableTrafficLimit,TrafficLimit=@TrafficLimit,TrafficAction=@TrafficAction,BillingCycleDay=@BillingCycleDay,isCustom=1 WHERE domainID=@domainID AND domainName=@domainName", odb)
        ' OleDb binds parameters by position, so the Add order must follow the placeholder order
        ' in the SQL.
        With cmd.Parameters
            .Add("@logDeleteDays", CInt(txtlogDeleteDays.Text))
            .Add("@EnableTrafficLimit", If(chkEnableTrafficLimit.Checked, 1, 0))
            .Add("@TrafficLimit", CDbl(txtTrafficLimit.Text))
            .Add("@TrafficAction", TrafficAction)
            .Add("@BillingCycleDay", CInt(txtBillingCycleDay.Text))
            .Add("@domainID", MainForm.strGlobalDomainID)
            .Add("@domainName", MainForm.strGlobalDomain)
        End With
        Try
            odb.Open()
            cmd.ExecuteNonQuery()
        Finally
            odb.Close()
        End Try
        ' The form closes only after the update has run without an exception.
        Me.Close()
    End Sub

    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Try
            ' An error from starting the site is shown in a message box, and the form stays open.
            StartWebSite(MainForm.strGlobalDomainID)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Try
            StopWebSite(MainForm.strGlobalDomainID)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
