''' <summary>
''' A fixed-size dialog whose controls are all built in the constructor. It shows the program name
''' and closes when OK is clicked.
''' </summary>
Public Class AboutForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Me.lblName = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(16, 16)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(248, 24)
        Me.lblName.Text = "LiveBandWidth 2.0"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(96, 56)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Text = "OK"
        '
        'AboutForm
        '
        Me.ClientSize = New System.Drawing.Size(272, 96)
        ' Creating the controls alone does not display them. They appear only once they are added
        ' to the form's Controls collection.
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutForm"
        ' Centering over the parent takes effect when the form has an owner, such as when it is
        ' shown through ShowDialog.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About LiveBandWidth"
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
