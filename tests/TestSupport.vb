Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets a main window that is built but not shown, default settings and an empty
''' working directory of its own, where the program keeps handgps.ini, textfield.pdb and its COM
''' ports. The licence check is never passed: a test calls the form's own handlers.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected ReadOnly Form As MainForm
    Private Shared Failure As Exception

    Shared Sub New()
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
    End Sub

    Protected Sub New()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        AppSettings = New Settings()
        Failure = Nothing
        Form = New MainForm()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Port.PortOpen = False
        Form.Dispose()
        If Failure IsNot Nothing Then Throw Failure
    End Sub

    Protected ReadOnly Property Port() As CFSerialClass.SerialIO.SerialPort
        Get
            Return CType(Field("_SerialPort"), CFSerialClass.SerialIO.SerialPort)
        End Get
    End Property

    Protected Function Field(ByVal Name As String) As Object
        Return GetType(MainForm).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form)
    End Function

    Protected Sub SetField(ByVal Name As String, ByVal Value As Object)
        GetType(MainForm).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Form, Value)
    End Sub

    ''' <summary>Calls one of MainForm's private procedures.</summary>
    Protected Function Run(ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Return GetType(MainForm).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, Args)
    End Function

    ''' <summary>Calls a menu or timer handler as a click or a tick on Sender does.</summary>
    Protected Sub Click(ByVal Handler As String, Optional ByVal Sender As Object = Nothing)
        Run(Handler, Sender, EventArgs.Empty)
    End Sub

    Protected Sub Tick()
        Click("tmrRefresh_Tick")
    End Sub

    ''' <summary>Puts the sample receiver's sentences on COM4 and starts tracking with GPS > Start.</summary>
    Protected Sub StartTracking()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.nmea"), "COM4")
        Click("mmiStart_Click")
        Dim Deadline As DateTime = DateTime.Now.AddSeconds(10)
        While GPSParserClass.GGA.Latitude = "" AndAlso DateTime.Now < Deadline
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Answers the next dialog that opens, from inside its own message loop.</summary>
    Protected Shared Sub OnNextDialog(ByVal Answer As Action(Of Form))
        Dim Before As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim Poll As New System.Windows.Forms.Timer()
        Poll.Interval = 20
        AddHandler Poll.Tick, Sub()
                                  Dim Dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(Open) Open.Modal AndAlso Not Before.Contains(Open))
                                  If Dialog Is Nothing Then Return
                                  Poll.Dispose()
                                  Try
                                      Answer(Dialog)
                                  Catch Problem As Exception
                                      Failure = Problem
                                      Dialog.Close()
                                  End Try
                              End Sub
        Poll.Start()
    End Sub

    Protected Shared Sub Press(ByVal Dialog As Form, ByVal Text As String)
        Dialog.Controls.OfType(Of Button)().First(Function(Button) Button.Text.Replace("&", "") = Text).PerformClick()
    End Sub

    ''' <summary>The text of a message box (Mono's MessageBoxForm keeps it in msgbox_text).</summary>
    Protected Shared Function MessageText(ByVal Dialog As Form) As String
        Return CStr(Dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog))
    End Function
End Class
