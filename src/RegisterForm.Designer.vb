Partial Public Class RegisterForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDeviceID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKey As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.Label1 = New System.Windows.Forms.Label
    Me.txtDeviceID = New System.Windows.Forms.TextBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.txtKey = New System.Windows.Forms.TextBox
    Me.btnOK = New System.Windows.Forms.Button
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(8, 12)
    Me.Label1.Size = New System.Drawing.Size(224, 16)
    Me.Label1.Text = "Device ID:"
    '
    'txtDeviceID
    '
    Me.txtDeviceID.Location = New System.Drawing.Point(8, 30)
    Me.txtDeviceID.ReadOnly = True
    Me.txtDeviceID.Size = New System.Drawing.Size(224, 21)
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(8, 64)
    Me.Label2.Size = New System.Drawing.Size(224, 16)
    Me.Label2.Text = "Registration key:"
    '
    'txtKey
    '
    Me.txtKey.Location = New System.Drawing.Point(8, 82)
    Me.txtKey.Size = New System.Drawing.Size(224, 21)
    '
    'btnOK
    '
    Me.btnOK.Location = New System.Drawing.Point(84, 120)
    Me.btnOK.Size = New System.Drawing.Size(72, 21)
    Me.btnOK.Text = "OK"
    '
    'RegisterForm
    '
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.txtKey)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.txtDeviceID)
    Me.Controls.Add(Me.Label1)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    Me.Text = "Register HandGPS"

  End Sub

End Class
