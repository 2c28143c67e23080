' Stand-in for the parts of the OpenNETCF Smart Device Framework that HandGPS calls, which no
' package registry serves. Each member hands on to the .NET Framework; the device ID is this
' machine's name, since there is no Pocket PC device here.

Namespace OpenNETCF.Win32
    Public Class Core
        ''' <summary>This machine's own ID, read on each call.</summary>
        Public Shared Function GetDeviceID() As String
            Return System.Environment.MachineName
        End Function
    End Class
End Namespace

Namespace OpenNETCF.Security.Cryptography
    Public Class MD5CryptoServiceProvider
        Public Function ComputeHash(ByVal Buffer() As Byte) As Byte()
            Using Md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
                Return Md5.ComputeHash(Buffer)
            End Using
        End Function
    End Class
End Namespace

Namespace OpenNETCF.Windows.Forms
    Public Class Clipboard
        Public Shared Sub SetClipboardText(ByVal Text As String)
            System.Windows.Forms.Clipboard.SetText(Text)
        End Sub
    End Class

    Public Class NotifyIcon
        Private ReadOnly Icon As New System.Windows.Forms.NotifyIcon()

        Public Property Text() As String
            Get
                Return Icon.Text
            End Get
            Set(ByVal Value As String)
                Icon.Text = Value
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return Icon.Visible
            End Get
            Set(ByVal Value As Boolean)
                Icon.Visible = Value
            End Set
        End Property

        Public Sub Dispose()
            Icon.Dispose()
        End Sub
    End Class
End Namespace
