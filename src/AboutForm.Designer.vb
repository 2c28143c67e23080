Partial Public Class AboutForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.lblEmail = New System.Windows.Forms.Label
    Me.btnClose = New System.Windows.Forms.Button
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(86, 60)
    Me.Label1.Size = New System.Drawing.Size(68, 16)
    Me.Label1.Text = "created by"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Label2
    '
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular)
    Me.Label2.Location = New System.Drawing.Point(32, 80)
    Me.Label2.Size = New System.Drawing.Size(176, 28)
    Me.Label2.Text = "PrineLia"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Label3
    '
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular)
    Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
    Me.Label3.Location = New System.Drawing.Point(32, 28)
    Me.Label3.Size = New System.Drawing.Size(176, 28)
    Me.Label3.Text = "Hand GPS"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'lblEmail
    '
    Me.lblEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline)
    Me.lblEmail.ForeColor = System.Drawing.Color.Blue
    Me.lblEmail.Location = New System.Drawing.Point(63, 112)
    Me.lblEmail.Size = New System.Drawing.Size(114, 16)
    Me.lblEmail.Text = "info@contoso.example"
    Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'btnClose
    '
    Me.btnClose.Location = New System.Drawing.Point(84, 188)
    Me.btnClose.Size = New System.Drawing.Size(72, 21)
    Me.btnClose.Text = "Close"
    '
    'AboutForm
    '
    Me.Controls.Add(Me.btnClose)
    Me.Controls.Add(Me.lblEmail)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    Me.Text = "About HandGPS"

  End Sub

End Class
