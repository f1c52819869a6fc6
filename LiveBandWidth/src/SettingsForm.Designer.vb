Option Strict Off
Option Explicit On
Partial Class SettingsForm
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtlogDeleteDays As System.Windows.Forms.TextBox
    Friend WithEvents chkEnableTrafficLimit As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTrafficLimit As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblBillingCycleDay As System.Windows.Forms.Label
    Friend WithEvents txtBillingCycleDay As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents rbNotify As System.Windows.Forms.RadioButton
    Friend WithEvents rbStop As System.Windows.Forms.RadioButton
    Friend WithEvents rbBoth As System.Windows.Forms.RadioButton
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtlogDeleteDays = New System.Windows.Forms.TextBox
        Me.chkEnableTrafficLimit = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtTrafficLimit = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblBillingCycleDay = New System.Windows.Forms.Label
        Me.txtBillingCycleDay = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.rbNotify = New System.Windows.Forms.RadioButton
        Me.rbStop = New System.Windows.Forms.RadioButton
        Me.rbBoth = New System.Windows.Forms.RadioButton
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtlogDeleteDays)
        Me.GroupBox1.Controls.Add(Me.chkEnableTrafficLimit)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtTrafficLimit)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.lblBillingCycleDay)
        Me.GroupBox1.Controls.Add(Me.txtBillingCycleDay)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.rbNotify)
        Me.GroupBox1.Controls.Add(Me.rbStop)
        Me.GroupBox1.Controls.Add(Me.rbBoth)
        Me.GroupBox1.Controls.Add(Me.btnStart)
        Me.GroupBox1.Controls.Add(Me.btnStop)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 232)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Monthly traffic limit"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Number of days to store log files"
        '
        'txtlogDeleteDays
        '
        Me.txtlogDeleteDays.Location = New System.Drawing.Point(232, 16)
        Me.txtlogDeleteDays.Name = "txtlogDeleteDays"
        Me.txtlogDeleteDays.Size = New System.Drawing.Size(40, 20)
        Me.txtlogDeleteDays.TabIndex = 2
        Me.txtlogDeleteDays.Text = ""
        '
        'chkEnableTrafficLimit
        '
        Me.chkEnableTrafficLimit.Location = New System.Drawing.Point(16, 48)
        Me.chkEnableTrafficLimit.Name = "chkEnableTrafficLimit"
        Me.chkEnableTrafficLimit.Size = New System.Drawing.Size(152, 24)
        Me.chkEnableTrafficLimit.TabIndex = 3
        Me.chkEnableTrafficLimit.Text = "Enable traffic limitations"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Traffic limit:"
        '
        'txtTrafficLimit
        '
        Me.txtTrafficLimit.Location = New System.Drawing.Point(168, 80)
        Me.txtTrafficLimit.Name = "txtTrafficLimit"
        Me.txtTrafficLimit.Size = New System.Drawing.Size(100, 20)
        Me.txtTrafficLimit.TabIndex = 5
        Me.txtTrafficLimit.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(272, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 16)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "MB"
        '
        'lblBillingCycleDay
        '
        Me.lblBillingCycleDay.Location = New System.Drawing.Point(16, 104)
        Me.lblBillingCycleDay.Name = "lblBillingCycleDay"
        Me.lblBillingCycleDay.Size = New System.Drawing.Size(100, 16)
        Me.lblBillingCycleDay.TabIndex = 7
        Me.lblBillingCycleDay.Text = "Billing cycle day:"
        '
        'txtBillingCycleDay
        '
        Me.txtBillingCycleDay.Location = New System.Drawing.Point(168, 104)
        Me.txtBillingCycleDay.Name = "txtBillingCycleDay"
        Me.txtBillingCycleDay.Size = New System.Drawing.Size(24, 20)
        Me.txtBillingCycleDay.TabIndex = 8
        Me.txtBillingCycleDay.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 136)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(352, 16)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "When user's monthly bandwidth limit has been excceeded:"
        '
        'rbNotify
        '
        Me.rbNotify.Location = New System.Drawing.Point(16, 152)
        Me.rbNotify.Name = "rbNotify"
        Me.rbNotify.Size = New System.Drawing.Size(136, 24)
        Me.rbNotify.TabIndex = 10
        Me.rbNotify.Text = "Notify Administartor"
        '
        'rbStop
        '
        Me.rbStop.Location = New System.Drawing.Point(16, 176)
        Me.rbStop.Name = "rbStop"
        Me.rbStop.Size = New System.Drawing.Size(160, 24)
        Me.rbStop.TabIndex = 11
        Me.rbStop.Text = "Suspend web site service"
        '
        'rbBoth
        '
        Me.rbBoth.Location = New System.Drawing.Point(16, 200)
        Me.rbBoth.Name = "rbBoth"
        Me.rbBoth.Size = New System.Drawing.Size(160, 24)
        Me.rbBoth.TabIndex = 12
        Me.rbBoth.Text = "Notify and Suspend"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(288, 176)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 23)
        Me.btnStart.TabIndex = 13
        Me.btnStart.Text = "Start site"
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(288, 200)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(75, 23)
        Me.btnStop.TabIndex = 14
        Me.btnStop.Text = "Stop site"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(8, 248)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 15
        Me.btnSave.Text = "Save"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(88, 248)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 16
        Me.btnClose.Text = "Close"
        '
        'SettingsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(400, 280)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SettingsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
