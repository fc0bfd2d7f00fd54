''' <summary>Settings written on close and read at the next start; a start that waits for the host.</summary>
<Collection("program")>
Public Class SettingsTests
    Private ReadOnly h As Harness

    Public Sub New(harness As Harness)
        h = harness
    End Sub

    ''' <summary>
    ''' Starts a second window of the program on the harness's UI thread (Mono's X11 driver is not
    ''' safe with two UI threads), German, with its data in dir; its Load may wait in a question.
    ''' </summary>
    Private Function StartSecond(dir As String) As MBS_SK
        Dim second As MBS_SK = Nothing
        h.Run(Sub()
                  Clients.DataDir = dir
                  second = New MBS_SK()
              End Sub)
        h.Form.BeginInvoke(New Action(Sub()
                                          Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                                          second.Show()
                                      End Sub))
        Return second
    End Function

    ''' <summary>After the second window the shared links belong to the harness's again.</summary>
    Private Sub Restore(dataFile As String)
        Clients.DataDir = h.DataDir
        Clients.DataFile = dataFile
        Clients.EventDelegat = AddressOf h.Form.MBSEvent
    End Sub

    <Fact>
    Public Sub SettingsAreWrittenOnCloseAndReadAtStart()
        Dim dataFile As String = Clients.DataFile
        Dim dir As String = Path.Combine(h.DataDir, "settings")
        Directory.CreateDirectory(dir)
        Dim settings As String = Path.Combine(dir, Path.GetFileName(dataFile))
        File.WriteAllLines(settings, {"150", "160", "0", "False", "False", "True", "400", "600", "0.85", "0", "0", "True", "False"})
        Try
            Dim second As MBS_SK = StartSecond(dir)
            Harness.WaitFor(Function() h.Run(Function() second.Visible), "the second window")
            Dim seen = h.Run(Function() String.Join(";", second.Location.X, second.Location.Y, second.Text, second.MSIConnect.Visible, second.Timer3.Enabled, second.FensterVorMBSToolStripMenuItem.Checked, second.Timer1.Enabled, second.ToolStripComboBox1.Text))
            Assert.Equal("150;160;Turnout and route control;True;False;True;True;85%", seen)
            h.Run(Sub()
                      second.Location = New Point(210, 220)
                      second.DeutschToolStripMenuItem.PerformClick()
                      second.Close()
                  End Sub)
            Dim lines = File.ReadAllLines(settings)
            Assert.Equal({"210", "220", "0", "False", "False", "True"}, lines.Take(6))
            Assert.Equal({"False", "True"}, lines.Skip(11))
        Finally
            Restore(dataFile)
        End Try
    End Sub

    <Fact>
    Public Sub StartAsksToRetryWhileTheHostIsAbsent()
        Dim dataFile As String = Clients.DataFile
        Dim dir As String = Path.Combine(h.DataDir, "retry")
        Directory.CreateDirectory(dir)
        ' The host quits while the program is connected: the event thread ends with its link, and
        ' the next tick asks to retry until the host is back.
        Dim events = CType(GetType(Clients).GetField("EventThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Thread)
        h.Host.Stop()
        Harness.WaitFor(Function() Not events.IsAlive, "the event thread to end")
        Harness.OpenWindow("msgbox2")
        h.Host.Start()
        Assert.EndsWith("Modellbahnstudio gestartet?", Harness.Answer(6))
        Harness.WaitFor(Function() h.Run(Function() h.Form.Timer5.Enabled), "the program to connect again")
        h.Host.SendEvent("40;Cam2")
        Harness.WaitFor(Function() h.Host.Camera = "Cam2", "an event on the new link")
        h.Host.SendEvent("40;Cam1")
        Harness.WaitFor(Function() h.Host.Camera = "Cam1", "Cam1 again")

        h.Disconnect()
        h.Host.Stop()
        Try
            Dim second As MBS_SK = StartSecond(dir)
            Harness.OpenWindow("msgbox2")
            Dim question = h.Run(Function() Global.VELSADEX.My.MyProject.Forms.msgbox2.Label1.Text)
            Assert.True(question.EndsWith("Modellbahnstudio gestartet?"), question)
            h.Host.Start()
            Harness.Answer(6)
            Harness.WaitFor(Function() h.Run(Function() second.Visible), "the second window")
            Harness.WaitFor(Function() h.Run(Function() second.ListView1.Items.Count) = 4, "the four turnouts")
            h.Run(Sub() second.Close())
        Finally
            Restore(dataFile)
            h.Host.Start()
            h.Run(Sub() h.Form.MSIConnect.PerformClick())
        End Try
        Assert.True(h.Run(Function() h.Form.MSIDisconnect.Visible AndAlso h.Form.Timer3.Enabled))
    End Sub
End Class
