Public Class RegisterForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'the key is made for this device's ID
        txtDeviceID.Text = OpenNETCF.Win32.Core.GetDeviceID
    End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    AppSettings.Key = txtKey.Text
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub
End Class
