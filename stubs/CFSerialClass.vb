' Stand-in for CFSerialClass, the serial port library HandGPS was built against, which no package
' registry serves. Port N is the path "COMN" in the working directory, read as a stream: a link to
' /dev/ttyS*, to a pseudo-terminal (such as the GPS receiver stand-in's) or a plain file. The line
' settings are kept as given; the device's own settings apply.
Imports System.IO
Imports System.Text
Imports System.Threading

Namespace CFSerialClass.SerialIO
    Public Class SerialPort
        ''' <summary>Raised on the thread that opened the port when bytes have arrived.</summary>
        Public Event OnComm()

        Public Property EnableOnComm As Boolean
        Public Property CTSHandshaking As Boolean
        Public Property StopBits As Integer
        Public Property DataBits As Integer
        Public Property Parity As String
        Public Property BitRate As Integer
        Public Property MaxInputLen As Integer
        Public Property XonXoffHandshaking As Boolean
        Public Property CommPort As Integer

        Private Port As FileStream = Nothing
        Private Context As SynchronizationContext
        Private ReadOnly Received As New StringBuilder()

        ''' <summary>True opens COM[CommPort]; it stays False when the port cannot be opened.</summary>
        Public Property PortOpen() As Boolean
            Get
                Return Port IsNot Nothing
            End Get
            Set(ByVal Value As Boolean)
                If Value = PortOpen Then Return
                If Value Then
                    Try
                        Port = New FileStream("COM" & CommPort, FileMode.Open, FileAccess.Read)
                    Catch
                        Return
                    End Try
                    Received.Clear()
                    Context = If(SynchronizationContext.Current, New SynchronizationContext())
                    Dim Reader As New Thread(AddressOf Read)
                    Reader.IsBackground = True
                    Reader.Start(Port)
                Else
                    Port.Dispose()
                    Port = Nothing
                End If
            End Set
        End Property

        ''' <summary>What has arrived since the last read, at most MaxInputLen characters.</summary>
        Public ReadOnly Property InputString() As String
            Get
                SyncLock Received
                    Dim Length As Integer = Math.Min(Received.Length, MaxInputLen)
                    Dim Text As String = Received.ToString(0, Length)
                    Received.Remove(0, Length)
                    Return Text
                End SyncLock
            End Get
        End Property

        Private Sub Read(ByVal OpenedPort As Object)
            Dim Stream As FileStream = CType(OpenedPort, FileStream)
            Dim Buffer(4095) As Byte
            Try
                Do
                    Dim Count As Integer = Stream.Read(Buffer, 0, Buffer.Length)
                    If Count = 0 Then
                        ' A plain file has no more for now: wait for it to grow.
                        Thread.Sleep(100)
                    Else
                        SyncLock Received
                            Received.Append(Encoding.ASCII.GetString(Buffer, 0, Count))
                        End SyncLock
                        If EnableOnComm Then Context.Post(AddressOf Raise, Stream)
                    End If
                Loop
            Catch
                ' The port was closed.
            End Try
        End Sub

        Private Sub Raise(ByVal OpenedPort As Object)
            If OpenedPort Is Port Then RaiseEvent OnComm()
        End Sub
    End Class
End Namespace
