''' <summary>Start, handgps.ini, the licence and registration, the Settings, About and Exit dialogs.</summary>
Public Class ProgramTests
    Inherits FormTest

    <Fact>
    Public Sub StartBuildsTheMainWindowWithItsResources()
        ' The compass image is 136 by 136 pixels.
        Assert.Equal(New Size(136, 136), Form.pnlCompass.Image.Size)
        Assert.Equal({"File", "GPS"}, Form.Menu.MenuItems.Cast(Of MenuItem)().Select(Function(Item) Item.Text))
        ' No valid key has been entered, so the GPS menu stays disabled.
        Assert.False(Form.mmiGPS.Enabled)
    End Sub

    <Fact>
    Public Sub SettingsFileIsReadAndWrittenForEachKey()
        ' One line per key as key=value, in the order the settings file is written.
        Dim Lines() As String = {"port=3", "bitrate=4800", "writeto=2", "clipboardinterval=2000", "labels=False", "trails=True", "key=31122099-1"}
        File.WriteAllLines("handgps.ini", Lines)
        Assert.True(CBool(Run("LoadSettings")))
        File.Delete("handgps.ini")
        ' The settings were loaded and then the file was deleted, so a match line for line shows
        ' that writing keeps each key, its value and its order.
        Settings.WriteSettingsFile("handgps.ini")
        Assert.Equal(Lines, File.ReadAllLines("handgps.ini"))
    End Sub

    <Fact>
    Public Sub ASettingThatFailsToConvertShowsItsErrorAndLeavesTheGpsMenuDisabled()
        ' "often" cannot be turned into a number, so loading this setting fails.
        File.WriteAllLines("handgps.ini", {"clipboardinterval=often"})
        Dim Shown As Form = Nothing
        OnNextDialog(Sub(Dialog)
                         Shown = Dialog
                         Press(Dialog, "OK")
                     End Sub)
        Form.Show()
        ' The error message names the value that failed.
        Assert.Contains("often", MessageText(Shown))
        Assert.False(Form.mmiGPS.Enabled)
    End Sub

    <Fact>
    Public Sub KeysWithoutADashAnExpiredDateOrAWrongHashAreRefused()
        ' These are refused in turn for a missing dash, for an expired date part, and for a hash
        ' part that does not match this device.
        Assert.False(DeviceIDModule.IsValidKey("31122099123456789"))
        Assert.False(DeviceIDModule.IsValidKey("01012000-123456789"))
        Assert.False(DeviceIDModule.IsValidKey("31122099-123456789"))
    End Sub

    <Fact>
    Public Sub WithoutAValidKeyRegistrationShowsTheDeviceIdAndSavesTheKey()
        Dim DeviceID As String = Nothing, Restart As String = Nothing
        OnNextDialog(Sub(Dialog)
                         Dim Register As RegisterForm = CType(Dialog, RegisterForm)
                         DeviceID = Register.txtDeviceID.Text
                         ' This key has a hash part that does not match, yet it is still saved, as
                         ' the file check below shows.
                         Register.txtKey.Text = "31122099-1"
                         OnNextDialog(Sub(Message)
                                          Restart = MessageText(Message)
                                          Press(Message, "OK")
                                      End Sub)
                         Press(Register, "OK")
                     End Sub)
        Form.Show()
        ' The dialog shows the stub's device ID, which is the machine name.
        Assert.Equal(OpenNETCF.Win32.Core.GetDeviceID(), DeviceID)
        Assert.StartsWith("Please restart Hand GPS", Restart)
        Assert.Contains("key=31122099-1", File.ReadAllLines("handgps.ini"))
        ' A saved key takes effect only after a restart, so the menu stays disabled.
        Assert.False(Form.mmiGPS.Enabled)
    End Sub

    <Fact>
    Public Sub SettingsDialogStoresPortAndBitRateAndSetsTheSerialPortUpAgain()
        Dim Shown As String = Nothing
        OnNextDialog(Sub(Dialog)
                         Dim Settings As SettingsForm = CType(Dialog, SettingsForm)
                         ' With default settings the dialog shows COM4 and 9600.
                         Shown = Settings.cboPort.Text & " " & Settings.cboBitRate.Text
                         Settings.cboPort.SelectedIndex = 2
                         Settings.cboBitRate.Text = "4800"
                         Press(Settings, "OK")
                     End Sub)
        Click("mmiSettings_Click")
        Assert.Equal("COM4 9600", Shown)
        Assert.Equal({3, 4800}, {AppSettings.CommPort, AppSettings.BitRate})
        ' OK also sets up the serial port again with the new values, and not only AppSettings.
        Assert.Equal({3, 4800}, {Port.CommPort, Port.BitRate})
    End Sub

    <Fact>
    Public Sub AboutOpensAndItsCloseButtonClosesIt()
        Dim Shown As Form = Nothing
        OnNextDialog(Sub(Dialog)
                         Shown = Dialog
                         Press(Dialog, "Close")
                     End Sub)
        Click("mmiFileAbout_Click")
        Assert.IsType(Of AboutForm)(Shown)
        Assert.False(Shown.Visible)
    End Sub

    <Fact>
    Public Sub ExitAsksFirstAndClosingSavesTheSettings()
        ' The failing setting makes startup show its error box, which the next line answers with
        ' OK.
        File.WriteAllLines("handgps.ini", {"clipboardinterval=often"})
        OnNextDialog(Sub(Message) Press(Message, "OK"))
        Form.Show()
        AppSettings.BitRate = 4800
        ' Answering No leaves the window open and writes nothing.
        OnNextDialog(Sub(Message) Press(Message, "No"))
        Click("mmiFileExit_Click")
        Assert.True(Form.Visible)
        OnNextDialog(Sub(Message) Press(Message, "Yes"))
        Click("mmiFileExit_Click")
        ' Answering Yes closes the form, and closing writes the changed bit rate to handgps.ini.
        Assert.Contains("bitrate=4800", File.ReadAllLines("handgps.ini"))
    End Sub
End Class
