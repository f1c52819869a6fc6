Option Strict Off
Option Explicit On
Partial Class GlobalSettingsForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtlogDeleteDays As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkNotify As System.Windows.Forms.CheckBox
    Friend WithEvents txtNotification As System.Windows.Forms.RichTextBox
    Friend WithEvents txtAdminEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtSmtpServer As System.Windows.Forms.TextBox
    Friend WithEvents NotificationGroup As System.Windows.Forms.GroupBox
    Friend WithEvents chkEnableHtml As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblBillingCycleDay As System.Windows.Forms.Label
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents rbBoth As System.Windows.Forms.RadioButton
    Friend WithEvents rbNotify As System.Windows.Forms.RadioButton
    Friend WithEvents rbStop As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtUid As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDefaultBillingCycleDay As System.Windows.Forms.TextBox
    Friend WithEvents chkDefaultEnableTrafficLimit As System.Windows.Forms.CheckBox
    Friend WithEvents txtDefaultTrafficLimit As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtlogDeleteDays = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.chkStatus = New System.Windows.Forms.CheckBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.NotificationGroup = New System.Windows.Forms.GroupBox
        Me.chkEnableHtml = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkNotify = New System.Windows.Forms.CheckBox
        Me.txtNotification = New System.Windows.Forms.RichTextBox
        Me.txtAdminEmail = New System.Windows.Forms.TextBox
        Me.txtSmtpServer = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtDefaultBillingCycleDay = New System.Windows.Forms.TextBox
        Me.lblBillingCycleDay = New System.Windows.Forms.Label
        Me.rbBoth = New System.Windows.Forms.RadioButton
        Me.rbNotify = New System.Windows.Forms.RadioButton
        Me.rbStop = New System.Windows.Forms.RadioButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtDefaultTrafficLimit = New System.Windows.Forms.TextBox
        Me.chkDefaultEnableTrafficLimit = New System.Windows.Forms.CheckBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtPwd = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtUid = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.NotificationGroup.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtlogDeleteDays
        '
        Me.txtlogDeleteDays.Location = New System.Drawing.Point(16, 128)
        Me.txtlogDeleteDays.Name = "txtlogDeleteDays"
        Me.txtlogDeleteDays.Size = New System.Drawing.Size(40, 20)
        Me.txtlogDeleteDays.TabIndex = 21
        Me.txtlogDeleteDays.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Number of days to store log files"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(88, 288)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 15
        Me.btnClose.Text = "Close"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(8, 288)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = "Save"
        '
        'chkStatus
        '
        Me.chkStatus.Location = New System.Drawing.Point(16, 80)
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.Size = New System.Drawing.Size(256, 24)
        Me.chkStatus.TabIndex = 12
        Me.chkStatus.Tag = ""
        Me.chkStatus.Text = "Remove old log files"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(488, 272)
        Me.TabControl1.TabIndex = 22
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(480, 246)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Log rotation settings"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.chkStatus)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtlogDeleteDays)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(464, 224)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Log rotation settings"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(416, 16)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "User log files are stored on the server according to IIS settings."
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.NotificationGroup)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(480, 246)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Notification settings"
        '
        'NotificationGroup
        '
        Me.NotificationGroup.Controls.Add(Me.chkEnableHtml)
        Me.NotificationGroup.Controls.Add(Me.Label5)
        Me.NotificationGroup.Controls.Add(Me.Label4)
        Me.NotificationGroup.Controls.Add(Me.Label3)
        Me.NotificationGroup.Controls.Add(Me.chkNotify)
        Me.NotificationGroup.Controls.Add(Me.txtNotification)
        Me.NotificationGroup.Controls.Add(Me.txtAdminEmail)
        Me.NotificationGroup.Controls.Add(Me.txtSmtpServer)
        Me.NotificationGroup.Location = New System.Drawing.Point(8, 8)
        Me.NotificationGroup.Name = "NotificationGroup"
        Me.NotificationGroup.Size = New System.Drawing.Size(464, 224)
        Me.NotificationGroup.TabIndex = 0
        Me.NotificationGroup.TabStop = False
        Me.NotificationGroup.Text = "Notification settings"
        '
        'chkEnableHtml
        '
        Me.chkEnableHtml.Location = New System.Drawing.Point(216, 112)
        Me.chkEnableHtml.Name = "chkEnableHtml"
        Me.chkEnableHtml.Size = New System.Drawing.Size(176, 24)
        Me.chkEnableHtml.TabIndex = 7
        Me.chkEnableHtml.Text = "Enable HTML mail format"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Notification message:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Administrator email:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "SMTP server address:"
        '
        'chkNotify
        '
        Me.chkNotify.Location = New System.Drawing.Point(16, 16)
        Me.chkNotify.Name = "chkNotify"
        Me.chkNotify.Size = New System.Drawing.Size(176, 24)
        Me.chkNotify.TabIndex = 3
        Me.chkNotify.Text = "Enable email notifications"
        '
        'txtNotification
        '
        Me.txtNotification.Location = New System.Drawing.Point(16, 152)
        Me.txtNotification.Name = "txtNotification"
        Me.txtNotification.Size = New System.Drawing.Size(432, 64)
        Me.txtNotification.TabIndex = 2
        Me.txtNotification.Text = ""
        '
        'txtAdminEmail
        '
        Me.txtAdminEmail.Location = New System.Drawing.Point(16, 112)
        Me.txtAdminEmail.Name = "txtAdminEmail"
        Me.txtAdminEmail.Size = New System.Drawing.Size(176, 20)
        Me.txtAdminEmail.TabIndex = 1
        Me.txtAdminEmail.Text = ""
        '
        'txtSmtpServer
        '
        Me.txtSmtpServer.Location = New System.Drawing.Point(16, 72)
        Me.txtSmtpServer.Name = "txtSmtpServer"
        Me.txtSmtpServer.Size = New System.Drawing.Size(176, 20)
        Me.txtSmtpServer.TabIndex = 0
        Me.txtSmtpServer.Text = ""
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(480, 246)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Monthly traffic limit"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDefaultBillingCycleDay)
        Me.GroupBox2.Controls.Add(Me.lblBillingCycleDay)
        Me.GroupBox2.Controls.Add(Me.rbBoth)
        Me.GroupBox2.Controls.Add(Me.rbNotify)
        Me.GroupBox2.Controls.Add(Me.rbStop)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtDefaultTrafficLimit)
        Me.GroupBox2.Controls.Add(Me.chkDefaultEnableTrafficLimit)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(464, 224)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Monthly traffic limit"
        '
        'txtDefaultBillingCycleDay
        '
        Me.txtDefaultBillingCycleDay.Location = New System.Drawing.Point(168, 80)
        Me.txtDefaultBillingCycleDay.Name = "txtDefaultBillingCycleDay"
        Me.txtDefaultBillingCycleDay.Size = New System.Drawing.Size(24, 20)
        Me.txtDefaultBillingCycleDay.TabIndex = 40
        Me.txtDefaultBillingCycleDay.Text = ""
        '
        'lblBillingCycleDay
        '
        Me.lblBillingCycleDay.Location = New System.Drawing.Point(16, 80)
        Me.lblBillingCycleDay.Name = "lblBillingCycleDay"
        Me.lblBillingCycleDay.TabIndex = 39
        Me.lblBillingCycleDay.Text = "Billing cycle day:"
        '
        'rbBoth
        '
        Me.rbBoth.Location = New System.Drawing.Point(16, 184)
        Me.rbBoth.Name = "rbBoth"
        Me.rbBoth.Size = New System.Drawing.Size(160, 24)
        Me.rbBoth.TabIndex = 38
        Me.rbBoth.Text = "Notify and Suspend"
        '
        'rbNotify
        '
        Me.rbNotify.Location = New System.Drawing.Point(16, 136)
        Me.rbNotify.Name = "rbNotify"
        Me.rbNotify.Size = New System.Drawing.Size(136, 24)
        Me.rbNotify.TabIndex = 37
        Me.rbNotify.Text = "Notify Administartor"
        '
        'rbStop
        '
        Me.rbStop.Location = New System.Drawing.Point(16, 160)
        Me.rbStop.Name = "rbStop"
        Me.rbStop.Size = New System.Drawing.Size(160, 24)
        Me.rbStop.TabIndex = 36
        Me.rbStop.Text = "Suspend web site service"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(352, 16)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "When user's monthly bandwidth limit has been excceeded:"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Traffic limit:"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(272, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 16)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "MB"
        '
        'txtDefaultTrafficLimit
        '
        Me.txtDefaultTrafficLimit.Location = New System.Drawing.Point(168, 56)
        Me.txtDefaultTrafficLimit.Name = "txtDefaultTrafficLimit"
        Me.txtDefaultTrafficLimit.TabIndex = 32
        Me.txtDefaultTrafficLimit.Text = ""
        '
        'chkDefaultEnableTrafficLimit
        '
        Me.chkDefaultEnableTrafficLimit.Location = New System.Drawing.Point(18, 24)
        Me.chkDefaultEnableTrafficLimit.Name = "chkDefaultEnableTrafficLimit"
        Me.chkDefaultEnableTrafficLimit.Size = New System.Drawing.Size(152, 24)
        Me.chkDefaultEnableTrafficLimit.TabIndex = 31
        Me.chkDefaultEnableTrafficLimit.Text = "Enable traffic limitations"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(480, 246)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Web interface"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txtPwd)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txtUid)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 11)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(464, 224)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Web interface"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 88)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Password:"
        '
        'txtPwd
        '
        Me.txtPwd.Location = New System.Drawing.Point(128, 88)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.Size = New System.Drawing.Size(128, 20)
        Me.txtPwd.TabIndex = 37
        Me.txtPwd.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "User name:"
        '
        'txtUid
        '
        Me.txtUid.Location = New System.Drawing.Point(128, 64)
        Me.txtUid.Name = "txtUid"
        Me.txtUid.Size = New System.Drawing.Size(128, 20)
        Me.txtUid.TabIndex = 35
        Me.txtUid.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(416, 32)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Please set Administrator user name and Administrator password for the web interface"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(416, 16)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "If you want the old log files to be automatically removed, follow the settings below:"
        '
        'GlobalSettingsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(506, 320)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GlobalSettingsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Global Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.NotificationGroup.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
