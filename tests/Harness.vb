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
    ''' <summary>The turnout list as the start filled it, name=state.</summary>
    Public ReadOnly StartTurnouts As String()

    Public Sub New()
        Directory.CreateDirectory(DataDir)
        Host = New Host(Path.Combine(Path.GetDirectoryName(GetType(Harness).Assembly.Location), "example.layout"), 31285, 31286)
        Host.Log = TextWriter.Null
        Host.Start()
        Form = StartForm("de-DE", DataDir)
        StartTurnouts = Rows(Function() Form.ListView1).Select(Function(r) r.Split("|"c)(0) & "=" & r.Split("|"c)(1)).ToArray()
    End Sub

    ''' <summary>Starts the program's main form on a new UI thread, as My.Application would.</summary>
    Private Shared Function StartForm(culture As String, dataDir As String) As MBS_SK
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

    ''' <summary>Moves the speed slider as a person drags it.</summary>
    Public Sub Slide(speed As Integer)
        Run(Sub()
                Form.TrackBar1.Value = speed
                GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form.TrackBar1, {EventArgs.Empty})
            End Sub)
    End Sub

    Public Shared Sub WaitFor(condition As Func(Of Boolean), what As String)
        Dim until As Date = Now.AddSeconds(20)
        Do Until condition()
            Assert.True(Now < until, "timed out waiting for " & what)
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>The first visible window of that type name, on whichever UI thread it runs.</summary>
    Public Shared Function OpenWindow(typeName As String) As Form
        Dim box As Form = Nothing
        WaitFor(Function()
                    box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = typeName)
                    Return box IsNot Nothing
                End Function, typeName)
        Return box
    End Function

    ''' <summary>Answers the open msgbox2 with Ja (6), Nein (7) or the third choice, and returns its question.</summary>
    Public Shared Function Answer(reply As Integer) As String
        Dim box = CType(OpenWindow("msgbox2"), msgbox2)
        Return CStr(box.Invoke(New Func(Of String)(
            Function()
                Dim question As String = box.Label1.Text
                Select Case reply
                    Case 6 : box.Button2.PerformClick()
                    Case 7 : box.Button3.PerformClick()
                    Case Else : box.Button1.PerformClick()
                End Select
                Return question
            End Function)))
    End Function

    ''' <summary>Types text into the open InputBox and presses OK.</summary>
    Public Shared Sub Type(text As String)
        Dim box As Form = Nothing
        WaitFor(Function()
                    box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Assembly IsNot GetType(MBS_SK).Assembly AndAlso Controls(f).OfType(Of TextBox)().Any())
                    Return box IsNot Nothing
                End Function, "the InputBox")
        box.Invoke(New Action(
            Sub()
                Controls(box).OfType(Of TextBox)().First().Text = text
                Controls(box).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
            End Sub))
        WaitFor(Function() Not box.Visible, "the InputBox to close")
    End Sub

    ''' <summary>Presses the OK button of an open dialog such as the colour dialog.</summary>
    Public Shared Sub PressOK(box As Form)
        box.Invoke(New Action(Sub() Controls(box).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()))
    End Sub

    ''' <summary>The columns of every row of a list, joined by "|".</summary>
    Public Function Rows(list As Func(Of ListView)) As String()
        Return Run(Function() list().Items.Cast(Of ListViewItem)().Select(
            Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(c) c.Text))).ToArray())
    End Function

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

    ''' <summary>Disconnects through the menu, which shows no connection error box.</summary>
    Public Sub Disconnect()
        Run(Sub() Form.MSIDisconnect.PerformClick())
        Thread.Sleep(500)
        Assert.DoesNotContain("MessageBoxForm", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.GetType().Name))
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
