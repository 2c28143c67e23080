Partial Public Class MainForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblSatellites As System.Windows.Forms.Label
    Friend WithEvents lblLatitude As System.Windows.Forms.Label
    Friend WithEvents lblLongitude As System.Windows.Forms.Label
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblAltitude As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents pnlCompass As System.Windows.Forms.PictureBox
    Friend WithEvents mmiFile As System.Windows.Forms.MenuItem
    Friend WithEvents mmiGPS As System.Windows.Forms.MenuItem
    Friend WithEvents mmiSetAppStatus As System.Windows.Forms.MenuItem
    Friend WithEvents mmiSettings As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mmiCopyClipboard As System.Windows.Forms.MenuItem
    Friend WithEvents mmiCopyPDB As System.Windows.Forms.MenuItem
    Friend WithEvents mmiFileAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mmiFileSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mmiFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents mmiCopyNone As System.Windows.Forms.MenuItem
    Friend WithEvents mmiCompass As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mmiCompassSec1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mmiCompassTrails As System.Windows.Forms.MenuItem
    Friend WithEvents mmiCompassPRN As System.Windows.Forms.MenuItem
    Friend WithEvents mmiCompassSec2 As System.Windows.Forms.MenuItem
    Friend WithEvents mmiCompassSec5 As System.Windows.Forms.MenuItem
    Friend WithEvents mmiCompassSec10 As System.Windows.Forms.MenuItem
    Friend WithEvents mmiCompassClear As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lblDirection As System.Windows.Forms.Label
    Friend WithEvents lblSpeed As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblAccuracy As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents nfiMain As OpenNETCF.Windows.Forms.NotifyIcon

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.mnuMain = New System.Windows.Forms.MainMenu()
        Me.mmiFile = New System.Windows.Forms.MenuItem()
        Me.mmiFileAbout = New System.Windows.Forms.MenuItem()
        Me.mmiFileSep1 = New System.Windows.Forms.MenuItem()
        Me.mmiFileExit = New System.Windows.Forms.MenuItem()
        Me.mmiGPS = New System.Windows.Forms.MenuItem()
        Me.mmiCopyClipboard = New System.Windows.Forms.MenuItem()
        Me.mmiCopyPDB = New System.Windows.Forms.MenuItem()
        Me.mmiCopyNone = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mmiCompass = New System.Windows.Forms.MenuItem()
        Me.mmiCompassSec1 = New System.Windows.Forms.MenuItem()
        Me.mmiCompassSec2 = New System.Windows.Forms.MenuItem()
        Me.mmiCompassSec5 = New System.Windows.Forms.MenuItem()
        Me.mmiCompassSec10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.mmiCompassTrails = New System.Windows.Forms.MenuItem()
        Me.mmiCompassPRN = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mmiCompassClear = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mmiSetAppStatus = New System.Windows.Forms.MenuItem()
        Me.mmiSettings = New System.Windows.Forms.MenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblSatellites = New System.Windows.Forms.Label()
        Me.lblLatitude = New System.Windows.Forms.Label()
        Me.lblLongitude = New System.Windows.Forms.Label()
        Me.tmrRefresh = New System.Windows.Forms.Timer()
        Me.lblAltitude = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlCompass = New System.Windows.Forms.PictureBox()
        Me.lblDirection = New System.Windows.Forms.Label()
        Me.lblSpeed = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblAccuracy = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.nfiMain = New OpenNETCF.Windows.Forms.NotifyIcon()
        Me.mnuMain.MenuItems.Add(Me.mmiFile)
        Me.mnuMain.MenuItems.Add(Me.mmiGPS)
        Me.mmiFile.MenuItems.Add(Me.mmiFileAbout)
        Me.mmiFile.MenuItems.Add(Me.mmiFileSep1)
        Me.mmiFile.MenuItems.Add(Me.mmiFileExit)
        Me.mmiFile.Text = "File"
        Me.mmiFileAbout.Text = "About"
        Me.mmiFileSep1.Text = "-"
        Me.mmiFileExit.Text = "Exit"
        Me.mmiGPS.Enabled = False
        Me.mmiGPS.MenuItems.Add(Me.mmiCopyClipboard)
        Me.mmiGPS.MenuItems.Add(Me.mmiCopyPDB)
        Me.mmiGPS.MenuItems.Add(Me.mmiCopyNone)
        Me.mmiGPS.MenuItems.Add(Me.MenuItem3)
        Me.mmiGPS.MenuItems.Add(Me.mmiCompass)
        Me.mmiGPS.MenuItems.Add(Me.MenuItem1)
        Me.mmiGPS.MenuItems.Add(Me.mmiSetAppStatus)
        Me.mmiGPS.MenuItems.Add(Me.mmiSettings)
        Me.mmiGPS.Text = "GPS"
        Me.mmiCopyClipboard.Checked = True
        Me.mmiCopyClipboard.Text = "Copy to Clipboard"
        Me.mmiCopyPDB.Text = "Copy to PDB"
        Me.mmiCopyNone.Text = "Don't Copy"
        Me.MenuItem3.Text = "-"
        Me.mmiCompass.MenuItems.Add(Me.mmiCompassSec1)
        Me.mmiCompass.MenuItems.Add(Me.mmiCompassSec2)
        Me.mmiCompass.MenuItems.Add(Me.mmiCompassSec5)
        Me.mmiCompass.MenuItems.Add(Me.mmiCompassSec10)
        Me.mmiCompass.MenuItems.Add(Me.MenuItem7)
        Me.mmiCompass.MenuItems.Add(Me.mmiCompassTrails)
        Me.mmiCompass.MenuItems.Add(Me.mmiCompassPRN)
        Me.mmiCompass.MenuItems.Add(Me.MenuItem2)
        Me.mmiCompass.MenuItems.Add(Me.mmiCompassClear)
        Me.mmiCompass.Text = "Display"
        Me.mmiCompassSec1.Text = "Every second"
        Me.mmiCompassSec2.Text = "Every 2 seconds"
        Me.mmiCompassSec5.Text = "Every 5 seconds"
        Me.mmiCompassSec10.Text = "Every 10 Seconds"
        Me.MenuItem7.Text = "-"
        Me.mmiCompassTrails.Text = "Show Trails"
        Me.mmiCompassPRN.Checked = True
        Me.mmiCompassPRN.Text = "Show Satellite PRN No."
        Me.MenuItem2.Text = "-"
        Me.mmiCompassClear.Text = "Clear Trails"
        Me.MenuItem1.Text = "-"
        Me.mmiSetAppStatus.Text = "Start"
        Me.mmiSettings.Text = "Settings"
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Size = New System.Drawing.Size(60, 16)
        Me.Label2.Text = "Satellites: "
        Me.Label3.Location = New System.Drawing.Point(8, 208)
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.Text = "Latitude:"
        Me.Label4.Location = New System.Drawing.Point(8, 188)
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.Text = "Longitude:"
        Me.lblSatellites.ForeColor = System.Drawing.Color.Blue
        Me.lblSatellites.Location = New System.Drawing.Point(12, 24)
        Me.lblSatellites.Size = New System.Drawing.Size(76, 16)
        Me.lblSatellites.Text = "0"
        Me.lblLatitude.ForeColor = System.Drawing.Color.Blue
        Me.lblLatitude.Location = New System.Drawing.Point(72, 208)
        Me.lblLatitude.Size = New System.Drawing.Size(108, 16)
        Me.lblLatitude.Text = "0"
        Me.lblLongitude.ForeColor = System.Drawing.Color.Blue
        Me.lblLongitude.Location = New System.Drawing.Point(72, 188)
        Me.lblLongitude.Size = New System.Drawing.Size(108, 16)
        Me.lblLongitude.Text = "0"
        Me.tmrRefresh.Interval = 3000
        Me.lblAltitude.ForeColor = System.Drawing.Color.Blue
        Me.lblAltitude.Location = New System.Drawing.Point(12, 168)
        Me.lblAltitude.Size = New System.Drawing.Size(76, 16)
        Me.lblAltitude.Text = "0"
        Me.lblTime.ForeColor = System.Drawing.Color.Blue
        Me.lblTime.Location = New System.Drawing.Point(72, 228)
        Me.lblTime.Size = New System.Drawing.Size(108, 16)
        Me.lblTime.Text = "00:00:00"
        Me.Label9.Location = New System.Drawing.Point(8, 152)
        Me.Label9.Size = New System.Drawing.Size(60, 16)
        Me.Label9.Text = "Altitude:"
        Me.Label10.Location = New System.Drawing.Point(8, 228)
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.Text = "Local Time:"
        Me.pnlCompass.Image = CType(resources.GetObject("pnlCompass.Image"), System.Drawing.Image)
        Me.pnlCompass.Location = New System.Drawing.Point(104, 0)
        Me.pnlCompass.Size = New System.Drawing.Size(136, 136)
        Me.lblDirection.ForeColor = System.Drawing.Color.Blue
        Me.lblDirection.Location = New System.Drawing.Point(12, 96)
        Me.lblDirection.Size = New System.Drawing.Size(76, 16)
        Me.lblDirection.Text = "0"
        Me.lblSpeed.ForeColor = System.Drawing.Color.Blue
        Me.lblSpeed.Location = New System.Drawing.Point(12, 60)
        Me.lblSpeed.Size = New System.Drawing.Size(76, 16)
        Me.lblSpeed.Text = "0"
        Me.Label6.Location = New System.Drawing.Point(8, 80)
        Me.Label6.Size = New System.Drawing.Size(60, 16)
        Me.Label6.Text = "Direction:"
        Me.Label7.Location = New System.Drawing.Point(8, 44)
        Me.Label7.Size = New System.Drawing.Size(60, 16)
        Me.Label7.Text = "Speed:"
        Me.lblAccuracy.ForeColor = System.Drawing.Color.Blue
        Me.lblAccuracy.Location = New System.Drawing.Point(12, 132)
        Me.lblAccuracy.Size = New System.Drawing.Size(76, 16)
        Me.lblAccuracy.Text = "0"
        Me.Label11.Location = New System.Drawing.Point(8, 116)
        Me.Label11.Size = New System.Drawing.Size(60, 16)
        Me.Label11.Text = "Accuracy:"
        Me.nfiMain.Text = "HandGPS"
        Me.nfiMain.Visible = True
        Me.Controls.Add(Me.lblAccuracy)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblDirection)
        Me.Controls.Add(Me.lblSpeed)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblAltitude)
        Me.Controls.Add(Me.lblLongitude)
        Me.Controls.Add(Me.lblLatitude)
        Me.Controls.Add(Me.lblSatellites)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pnlCompass)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuMain
        Me.Text = "HandGPS"

    End Sub
End Class
