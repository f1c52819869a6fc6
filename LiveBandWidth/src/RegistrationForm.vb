''' <summary>
''' On load, fills the four key boxes and the owner box from the "LicenseKey" and "RegisterdOwner"
''' values, after setting p, the settings path that saveKey reuses. Register checks the joined boxes
''' with COwnerRegistration and, only on success, saves the key with dashes and closes.
''' </summary>
Public Class RegistrationForm
    Private p As String
    Private Sub RegistrationForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim owner As String
        Dim key As String
        Dim skey
        p = System.AppDomain.CurrentDomain.BaseDirectory & "Settings.xml"
        key = readKey("LicenseKey")
        skey = Split(key, "-")
        ' A stored key that does not split into exactly four parts, such as an empty one or
        ' "AB-CD", leaves the key boxes blank.
        If skey.Length = 4 Then
            Me._txtOwnerKey_0.Text = skey(0)
            Me._txtOwnerKey_1.Text = skey(1)
            Me._txtOwnerKey_2.Text = skey(2)
            Me._txtOwnerKey_3.Text = skey(3)
        End If
        owner = readKey("RegisterdOwner")
        txtOwner.Text = owner
    End Sub

    Private Sub cmdRegister_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRegister.Click
        Dim activationCode As String
        ' Boxes "AB","CD","EF","GH" give "ABCDEFGH" to check, while s keeps "AB-CD-EF-GH", the
        ' form that Load splits.
        activationCode = Me._txtOwnerKey_0.Text & Me._txtOwnerKey_1.Text & Me._txtOwnerKey_2.Text & Me._txtOwnerKey_3.Text
        Dim s As String
        s = Me._txtOwnerKey_0.Text & "-" & Me._txtOwnerKey_1.Text & "-" & Me._txtOwnerKey_2.Text & "-" & Me._txtOwnerKey_3.Text
        Dim R As COwnerRegistration
        R = New COwnerRegistration

        If R.IsKeyOK(activationCode, txtOwner.Text, "LBW2") Then
            saveKey(txtOwner.Text, s)
            MsgBox("Registration complete")
            Me.Close()
        Else
            MsgBox("License key is invalid")
        End If
        R = Nothing
    End Sub

    Private Sub saveKey(ByVal owner As String, ByVal key As String)
        Dim ds As DataSet

        ds = New DataSet
        ds.ReadXml(p)
        ' Needs Settings.xml to already hold a Global table with at least one row; only the first
        ' row is changed.
        ds.Tables("Global").Rows(0).Item("LicenseKey") = key
        ds.Tables("Global").Rows(0).Item("RegisterdOwner") = txtOwner.Text
        ds.WriteXml(p)
    End Sub
 
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
