''' <summary>
''' Edits the application's global settings, held in the "Global" table of the Settings.xml file
''' beside the executable, together with the administration login kept in the users table. On load,
''' the form reads the XML into the shared DataSet, copies the first row's values into the controls
''' and fetches the first user's uid and pwd. saveData validates the fields, writes them back into
''' the same row, rewrites the XML file and pushes the defaults to domains not marked custom. Load
''' must run first, because it sets settingsFile and fills ds, and saveData needs both. The two
''' CheckedChanged handlers enable or disable the fields that depend on each checkbox.
''' </summary>
Public Class GlobalSettingsForm
    Inherits System.Windows.Forms.Form

    Private ds As New DataSet
    Dim settingsFile As String
    Private Sub GlobalSettingsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        settingsFile = AppDomain.CurrentDomain.BaseDirectory & "Settings.xml"

        ds.ReadXml(settingsFile)

        ' Every value comes from Rows(0), so the Global table must hold at least one row. The
        ' values rely on implicit conversion from the XML's string columns to each local's type.
        Dim logDeleteDays As Integer = ds.Tables("Global").Rows(0)("logDeleteDays")
        Dim EnableDelete As Boolean = ds.Tables("Global").Rows(0)("EnableDelete")
        Dim EnableHtml As Boolean = ds.Tables("Global").Rows(0)("enableHtmlEmail")
        Dim EnableNotify As Boolean = ds.Tables("Global").Rows(0)("EnableNotify")
        Dim smtpAddress As String = ds.Tables("Global").Rows(0)("SmtpAddress")
        Dim NotificationText As String = ds.Tables("Global").Rows(0)("NotificationText")
        Dim uid As String
        Dim pwd As String
        Dim adminEmail As String = ds.Tables("Global").Rows(0)("adminEmail")
        Dim DefaultTrafficLimit As Double = ds.Tables("Global").Rows(0)("DefaultTrafficLimit")
        ' A nonzero number becomes Checked = True at the assignment below, and 0 becomes False.
        Dim DefaultEnableTrafficLimit As Integer = ds.Tables("Global").Rows(0)("DefaultEnableTrafficLimit")
        Dim DefaultTrafficAction As Integer = ds.Tables("Global").Rows(0)("DefaultTrafficAction")
        Dim DefaultBillingCycleDay As Integer = ds.Tables("Global").Rows(0)("DefaultBillingCycleDay")

        txtlogDeleteDays.Text = logDeleteDays
        txtAdminEmail.Text = adminEmail
        txtNotification.Text = NotificationText
        txtSmtpServer.Text = smtpAddress
        txtDefaultTrafficLimit.Text = DefaultTrafficLimit
        chkDefaultEnableTrafficLimit.Checked = DefaultEnableTrafficLimit
        txtDefaultBillingCycleDay.Text = DefaultBillingCycleDay

        ' Codes 0, 1 and 2 map to notify, stop and both, and any other stored code falls back to
        ' notify.
        Select Case DefaultTrafficAction
            Case 0
                Me.rbNotify.Checked = True
            Case 1
                Me.rbStop.Checked = True
            Case 2
                Me.rbBoth.Checked = True


            Case Else
                Me.rbNotify.Checked = True
        End Select

        chkStatus.Checked = EnableDelete
        chkNotify.Checked = EnableNotify
        chkEnableHtml.Checked = EnableHtml

        ' If the loaded value equals the checkbox's current state, no CheckedChanged event fires,
        ' so the dependent fields are enabled here directly.
        If chkNotify.Checked = True Then

            txtAdminEmail.Enabled = True
            txtNotification.Enabled = True
            txtSmtpServer.Enabled = True
        Else
            txtAdminEmail.Enabled = False
            txtNotification.Enabled = False
            txtSmtpServer.Enabled = False
        End If


        If chkStatus.Checked = True Then
            txtlogDeleteDays.Enabled = True
        Else
            txtlogDeleteDays.Enabled = False

        End If


        '//read administration username and passwod
        Dim d As New database
        Dim dt As New DataTable
        Dim sql As String

        sql = "Select top 1 * from users"

        d.open()
        Try
            d.Fill(sql, dt)
        Finally
            d.Close()
        End Try
        ' If the users table is empty, or a value can't convert to String, the failure is caught
        ' and both fields are left blank.
        Try
            uid = dt.Rows(0)("uid")
            pwd = dt.Rows(0)("pwd")
        Catch ex As Exception
            uid = ""
            pwd = ""
        End Try


        txtUid.Text = uid
        txtPwd.Text = pwd

    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        saveData()
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows a message, focuses the field and
    ''' exits before anything is written to the file or the database.
    ''' </summary>
    Public Sub saveData()

        Dim logDeleteDays As Integer
        Dim DefaultTrafficLimit As Double
        Dim DefaultTrafficAction As Integer
        Dim DefaultEnableTrafficLimit As Integer
        Dim DefaultBillingCycleDay As Double

        If Not IsNumeric(txtlogDeleteDays.Text) Then
            MsgBox("Field must be numeric")
            txtlogDeleteDays.Focus()
            Exit Sub
        End If

        ' CInt rounds to an integer first, so "0.4" becomes 0 and is rejected, while "1.5" becomes
        ' 2 and passes. This check runs even when log deletion is switched off.
        If CInt(txtlogDeleteDays.Text) < 1 Then
            MsgBox("Value must be greater then zero.")
            txtlogDeleteDays.Focus()
            Exit Sub
        End If

        logDeleteDays = CInt(txtlogDeleteDays.Text)

        If chkNotify.Checked = True Then

            If txtAdminEmail.Text.Trim = "" Then
                MsgBox("Please enter admin email address")
                txtAdminEmail.Focus()
                Exit Sub
            End If

            If txtSmtpServer.Text.Trim = "" Then
                MsgBox("Please enter smatp server address")
                txtSmtpServer.Focus()
                Exit Sub
            End If

            ' InStr returns 0 when the text is absent, and CompareMethod.Text ignores case, so
            ' "$$TRAFFIC_LIMIT$$" also satisfies the check. All three placeholders must appear.
            If InStr(txtNotification.Text, "$$traffic_limit$$", CompareMethod.Text) <= 0 Then
                MsgBox("$$traffic_limit$$ variable must be exists")
                txtNotification.Focus()
                Exit Sub
            End If

            If InStr(txtNotification.Text, "$$traffic$$", CompareMethod.Text) <= 0 Then
                MsgBox("$$traffic$$ variable must be exists")
                txtNotification.Focus()
                Exit Sub
            End If

            If InStr(txtNotification.Text, "$$domain_name$$", CompareMethod.Text) <= 0 Then
                MsgBox("$$domain_name$$ variable must be exists")
                txtNotification.Focus()
                Exit Sub
            End If
        End If


        If Not IsNumeric(txtDefaultTrafficLimit.Text) Then
            MsgBox("Field must be numeric.")
            txtDefaultTrafficLimit.Focus()
            Exit Sub
        End If

        If CInt(txtDefaultTrafficLimit.Text) < 1 Then
            MsgBox("Value must be greater then zero.")
            txtDefaultTrafficLimit.Focus()
            Exit Sub
        End If

        DefaultTrafficLimit = txtDefaultTrafficLimit.Text

        If Not IsNumeric(txtDefaultBillingCycleDay.Text) Then
            MsgBox("Field must be numeric.")
            txtDefaultBillingCycleDay.Focus()
            Exit Sub
        End If

        ' The accepted range is 1 to 28 inclusive after rounding, so 28 passes and 29 is rejected.
        If CInt(txtDefaultBillingCycleDay.Text) < 1 Or CInt(txtDefaultBillingCycleDay.Text) > 28 Then
            MsgBox("Value must be greater then 0 and smaller the 28.")
            txtDefaultBillingCycleDay.Focus()
            Exit Sub
        End If

        DefaultBillingCycleDay = txtDefaultBillingCycleDay.Text

        ' If no radio button is checked, DefaultTrafficAction keeps its default of 0 (notify).
        If Me.rbNotify.Checked = True Then
            DefaultTrafficAction = 0
        End If

        If Me.rbStop.Checked = True Then
            DefaultTrafficAction = 1
        End If

        If Me.rbBoth.Checked = True Then
            DefaultTrafficAction = 2
        End If

        If chkDefaultEnableTrafficLimit.Checked = True Then
            DefaultEnableTrafficLimit = 1
        Else
            DefaultEnableTrafficLimit = 0
        End If


        ' The values are written into the same row that Load read, so the file keeps the
        ' single-row layout that Load expects.
        ds.Tables("Global").Rows(0)("logDeleteDays") = logDeleteDays
        ds.Tables("Global").Rows(0)("EnableDelete") = chkStatus.Checked
        ds.Tables("Global").Rows(0)("EnableHtmlEmail") = chkEnableHtml.Checked
        ds.Tables("Global").Rows(0)("EnableNotify") = chkNotify.Checked
        ds.Tables("Global").Rows(0)("SmtpAddress") = txtSmtpServer.Text
        ds.Tables("Global").Rows(0)("NotificationText") = txtNotification.Text
        ds.Tables("Global").Rows(0)("adminEmail") = txtAdminEmail.Text
        ds.Tables("Global").Rows(0)("DefaultTrafficLimit") = txtDefaultTrafficLimit.Text
        ds.Tables("Global").Rows(0)("DefaultTrafficAction") = DefaultTrafficAction
        ds.Tables("Global").Rows(0)("DefaultEnableTrafficLimit") = DefaultEnableTrafficLimit
        ds.Tables("Global").Rows(0)("DefaultBillingCycleDay") = txtDefaultBillingCycleDay.Text
        ' The file is overwritten before the database updates run, so it stays saved even if those
        ' updates throw.
        ds.WriteXml(settingsFile)


        Dim sql As String

        ' The numbers are written with a point, whatever the culture's decimal separator.
        sql = "Update T_domains set logDeleteDays= " & CStr(logDeleteDays) & ",TrafficLimit=" & DefaultTrafficLimit.ToString(Globalization.CultureInfo.InvariantCulture)
        sql &= ",EnableTrafficLimit=" & CStr(DefaultEnableTrafficLimit) & ",TrafficAction=" & CStr(DefaultTrafficAction)
        sql &= ",BillingCycleDay=" & DefaultBillingCycleDay.ToString(Globalization.CultureInfo.InvariantCulture)
        ' Only domains with isCustom=0 receive the new defaults, and custom domains keep their own
        ' values.
        sql &= " WHERE isCustom=0"

        Dim d As New database
        d.open()
        Try
            d.ExecuteNonQuery(sql)

            ' Doubling each single quote keeps the typed text inside the SQL string literal. The
            ' condition id>0 updates every user row with a positive id, not just the row that Load
            ' displayed.
            sql = "Update users set uid='" & txtUid.Text.Replace("'", "''") & "',pwd='" & txtPwd.Text.Replace("'", "''") & "' where id>0"
            d.ExecuteNonQuery(sql)
        Finally
            ' The connection is closed even if either update throws. In that case the exception
            ' propagates, and the Me.Close call below is skipped.
            d.Close()
        End Try

        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub chkStatus_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStatus.CheckedChanged

        ' This keeps the days field usable only while log deletion is enabled, which matches the
        ' state that Load sets.
        If chkStatus.Checked = True Then
            txtlogDeleteDays.Enabled = True
        Else
            txtlogDeleteDays.Enabled = False

        End If
    End Sub

    Private Sub chkNotify_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNotify.CheckedChanged

        ' These three fields are needed only when notification is on. saveData validates them only
        ' in that case.
        If chkNotify.Checked = True Then

            txtAdminEmail.Enabled = True
            txtNotification.Enabled = True
            txtSmtpServer.Enabled = True
        Else
            txtAdminEmail.Enabled = False
            txtNotification.Enabled = False
            txtSmtpServer.Enabled = False
        End If

    End Sub
End Class
