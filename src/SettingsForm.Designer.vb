Partial Public Class SettingsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboBitRate As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.Label1 = New System.Windows.Forms.Label
    Me.cboPort = New System.Windows.Forms.ComboBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.cboBitRate = New System.Windows.Forms.ComboBox
    Me.btnOK = New System.Windows.Forms.Button
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(8, 14)
    Me.Label1.Size = New System.Drawing.Size(64, 16)
    Me.Label1.Text = "COM Port:"
    '
    'cboPort
    '
    Me.cboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboPort.Items.AddRange(New Object() {"COM1", "COM2", "COM3", "COM4", "COM5", "COM6", "COM7", "COM8"})
    Me.cboPort.Location = New System.Drawing.Point(80, 12)
    Me.cboPort.Size = New System.Drawing.Size(100, 21)
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(8, 44)
    Me.Label2.Size = New System.Drawing.Size(64, 16)
    Me.Label2.Text = "Bit Rate:"
    '
    'cboBitRate
    '
    Me.cboBitRate.Items.AddRange(New Object() {"4800", "9600", "19200", "38400", "57600", "115200"})
    Me.cboBitRate.Location = New System.Drawing.Point(80, 42)
    Me.cboBitRate.Size = New System.Drawing.Size(100, 21)
    '
    'btnOK
    '
    Me.btnOK.Location = New System.Drawing.Point(84, 84)
    Me.btnOK.Size = New System.Drawing.Size(72, 21)
    Me.btnOK.Text = "OK"
    '
    'SettingsForm
    '
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.cboBitRate)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.cboPort)
    Me.Controls.Add(Me.Label1)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    Me.Text = "Settings"

  End Sub

End Class
