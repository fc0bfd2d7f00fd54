Imports System.Globalization
Imports HostStub

''' <summary>
''' The program as its user meets it: the host stand-in in-process on 127.0.0.1 with the example
''' layout, and the MBS_SK that My.Forms creates, shown on a UI thread of its own under Xvfb.
''' Every step runs on that thread through Run; dialogs are answered as a person would.
''' </summary>
Public Class Harness
    Implements IDisposable

    Public ReadOnly Host As Host
    Public ReadOnly DataDir As String = Path.Combine(Path.GetTempPath(), "velsadex-" & Guid.NewGuid().ToString("N"))
    Public Form As MBS_SK

    Public Sub New()
        Directory.CreateDirectory(DataDir)
        Host = New Host(Path.Combine(Path.GetDirectoryName(GetType(Harness).Assembly.Location), "example.layout"), 31285, 31286)
        Host.Log = TextWriter.Null
        Host.Start()
        Form = StartForm("de-DE", DataDir)
    End Sub

    ''' <summary>Starts the program's main form on a new UI thread, as My.Application would.</summary>
    Public Shared Function StartForm(culture As String, dataDir As String) As MBS_SK
        Dim form As MBS_SK = Nothing
        Dim shown As New ManualResetEvent(False)
        Dim ui As New Thread(
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo(culture)
                Clients.DataDir = dataDir
                form = Global.VELSADEX.My.MyProject.Forms.MBS_SK
                AddHandler form.Shown, Sub() shown.Set()
                Application.Run(form)
            End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        Assert.True(shown.WaitOne(60000), "the main window did not open")
        Return form
    End Function

    Public Sub Run(action As Action)
        Form.Invoke(action)
    End Sub

    Public Function Run(Of T)(f As Func(Of T)) As T
        Return CType(Form.Invoke(f), T)
    End Function

    ''' <summary>Presses a button without waiting, so that a dialog it opens can be answered.</summary>
    Public Sub Press(item As Func(Of Object))
        Form.BeginInvoke(New Action(Sub() CallByName(item(), "PerformClick", CallType.Method)))
    End Sub

    Public Shared Sub WaitFor(condition As Func(Of Boolean), what As String)
        Dim until As Date = Now.AddSeconds(20)
        Do Until condition()
            Assert.True(Now < until, "timed out waiting for " & what)
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Answers the open msgbox2 with Ja (6), Nein (7) or the third choice, and returns its question.</summary>
    Public Function Answer(reply As Integer) As String
        WaitFor(Function() Run(Function() Global.VELSADEX.My.MyProject.Forms.msgbox2.Visible), "msgbox2")
        Return Run(Function()
                       Dim box = Global.VELSADEX.My.MyProject.Forms.msgbox2
                       Dim question As String = box.Label1.Text
                       Select Case reply
                           Case 6 : box.Button2.PerformClick()
                           Case 7 : box.Button3.PerformClick()
                           Case Else : box.Button1.PerformClick()
                       End Select
                       Return question
                   End Function)
    End Function

    ''' <summary>Types text into the open InputBox and presses OK (Nothing presses Cancel).</summary>
    Public Sub Type(text As String)
        Dim box As Form = Nothing
        WaitFor(Function()
                    box = Run(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso Controls(f).OfType(Of TextBox)().Any()))
                    Return box IsNot Nothing
                End Function, "the InputBox")
        Run(Sub()
                Dim buttons = Controls(box).OfType(Of Button)()
                If text Is Nothing Then
                    buttons.First(Function(b) b.Text.Contains("Cancel") OrElse b.Text.Contains("Abbrechen")).PerformClick()
                Else
                    Controls(box).OfType(Of TextBox)().First().Text = text
                    buttons.First(Function(b) b.Text = "OK").PerformClick()
                End If
            End Sub)
        WaitFor(Function() Not Run(Function() box.Visible), "the InputBox to close")
    End Sub

    Private Shared Iterator Function Controls(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each d In Controls(c)
                Yield d
            Next
        Next
    End Function

    ''' <summary>The commands the host stand-in has received that start with prefix.</summary>
    Public Function Commands(prefix As String) As List(Of String)
        SyncLock Host.Received
            Return Host.Received.Where(Function(c) c.StartsWith(prefix)).ToList()
        End SyncLock
    End Function

    ''' <summary>
    ''' Disconnects through the menu. Closing the event link makes the event thread show its
    ''' connection error box, which is then confirmed as a person would.
    ''' </summary>
    Public Sub Disconnect()
        Run(Sub() Form.MSIDisconnect.PerformClick())
        Dim box As Form = Nothing
        WaitFor(Function()
                    box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                    Return box IsNot Nothing
                End Function, "the event link's error box")
        box.Invoke(New Action(AddressOf box.Close))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Run(Function() Form.MSIDisconnect.Visible) Then Disconnect()
        Run(Sub() Form.Close())
        Host.Stop()
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of Harness)
End Class
