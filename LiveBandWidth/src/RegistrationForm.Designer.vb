<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegistrationForm
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _txtOwnerKey_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtOwnerKey_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtOwnerKey_1 As System.Windows.Forms.TextBox
    Public WithEvents txtOwner As System.Windows.Forms.TextBox
    Public WithEvents _txtOwnerKey_0 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents cmdRegister As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me._txtOwnerKey_3 = New System.Windows.Forms.TextBox
        Me._txtOwnerKey_2 = New System.Windows.Forms.TextBox
        Me._txtOwnerKey_1 = New System.Windows.Forms.TextBox
        Me.txtOwner = New System.Windows.Forms.TextBox
        Me._txtOwnerKey_0 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdRegister = New System.Windows.Forms.Button
        Me.Frame3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Button1)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.Controls.Add(Me._txtOwnerKey_3)
        Me.Frame3.Controls.Add(Me._txtOwnerKey_2)
        Me.Frame3.Controls.Add(Me._txtOwnerKey_1)
        Me.Frame3.Controls.Add(Me.txtOwner)
        Me.Frame3.Controls.Add(Me._txtOwnerKey_0)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.cmdRegister)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 8)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(352, 168)
        Me.Frame3.TabIndex = 16
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Register LiveBandwidth"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(120, 136)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(84, 24)
        Me.Button1.TabIndex = 31
        Me.Button1.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(100, 17)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Activation Code:"
        '
        '_txtOwnerKey_3
        '
        Me._txtOwnerKey_3.AcceptsReturn = True
        Me._txtOwnerKey_3.AutoSize = False
        Me._txtOwnerKey_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtOwnerKey_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtOwnerKey_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtOwnerKey_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtOwnerKey_3.Location = New System.Drawing.Point(192, 96)
        Me._txtOwnerKey_3.MaxLength = 4
        Me._txtOwnerKey_3.Name = "_txtOwnerKey_3"
        Me._txtOwnerKey_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtOwnerKey_3.Size = New System.Drawing.Size(45, 21)
        Me._txtOwnerKey_3.TabIndex = 29
        Me._txtOwnerKey_3.Text = ""
        Me._txtOwnerKey_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_txtOwnerKey_2
        '
        Me._txtOwnerKey_2.AcceptsReturn = True
        Me._txtOwnerKey_2.AutoSize = False
        Me._txtOwnerKey_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtOwnerKey_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtOwnerKey_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtOwnerKey_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtOwnerKey_2.Location = New System.Drawing.Point(136, 96)
        Me._txtOwnerKey_2.MaxLength = 4
        Me._txtOwnerKey_2.Name = "_txtOwnerKey_2"
        Me._txtOwnerKey_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtOwnerKey_2.Size = New System.Drawing.Size(45, 21)
        Me._txtOwnerKey_2.TabIndex = 28
        Me._txtOwnerKey_2.Text = ""
        Me._txtOwnerKey_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_txtOwnerKey_1
        '
        Me._txtOwnerKey_1.AcceptsReturn = True
        Me._txtOwnerKey_1.AutoSize = False
        Me._txtOwnerKey_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtOwnerKey_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtOwnerKey_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtOwnerKey_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtOwnerKey_1.Location = New System.Drawing.Point(80, 96)
        Me._txtOwnerKey_1.MaxLength = 4
        Me._txtOwnerKey_1.Name = "_txtOwnerKey_1"
        Me._txtOwnerKey_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtOwnerKey_1.Size = New System.Drawing.Size(45, 21)
        Me._txtOwnerKey_1.TabIndex = 27
        Me._txtOwnerKey_1.Text = ""
        Me._txtOwnerKey_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOwner
        '
        Me.txtOwner.AcceptsReturn = True
        Me.txtOwner.AutoSize = False
        Me.txtOwner.BackColor = System.Drawing.SystemColors.Window
        Me.txtOwner.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOwner.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOwner.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOwner.Location = New System.Drawing.Point(24, 56)
        Me.txtOwner.MaxLength = 0
        Me.txtOwner.Name = "txtOwner"
        Me.txtOwner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOwner.Size = New System.Drawing.Size(214, 21)
        Me.txtOwner.TabIndex = 21
        Me.txtOwner.Text = ""
        '
        '_txtOwnerKey_0
        '
        Me._txtOwnerKey_0.AcceptsReturn = True
        Me._txtOwnerKey_0.AutoSize = False
        Me._txtOwnerKey_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtOwnerKey_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtOwnerKey_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtOwnerKey_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtOwnerKey_0.Location = New System.Drawing.Point(24, 96)
        Me._txtOwnerKey_0.MaxLength = 4
        Me._txtOwnerKey_0.Name = "_txtOwnerKey_0"
        Me._txtOwnerKey_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtOwnerKey_0.Size = New System.Drawing.Size(45, 21)
        Me._txtOwnerKey_0.TabIndex = 18
        Me._txtOwnerKey_0.Text = ""
        Me._txtOwnerKey_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(24, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(100, 17)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Registered to:"
        '
        'cmdRegister
        '
        Me.cmdRegister.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRegister.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegister.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegister.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegister.Location = New System.Drawing.Point(24, 136)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegister.Size = New System.Drawing.Size(84, 24)
        Me.cmdRegister.TabIndex = 19
        Me.cmdRegister.Text = "Register"
        '
        'RegistrationForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(368, 182)
        Me.Controls.Add(Me.Frame3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegistrationForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "LiveBandWidth - Registration Form"
        Me.Frame3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
