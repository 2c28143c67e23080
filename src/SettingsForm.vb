''' <summary>
''' Edits the stored COM port and bit rate, and writes both back to AppSettings only when OK is
''' pressed.
''' </summary>
Public Class SettingsForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        cboPort.SelectedIndex = AppSettings.CommPort - 1
        cboBitRate.Text = AppSettings.BitRate.ToString
    End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    ' The list index is the port number less one, so index 2 is stored as CommPort 3.
    AppSettings.CommPort = cboPort.SelectedIndex + 1
    AppSettings.BitRate = CInt(cboBitRate.Text)
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub
End Class
