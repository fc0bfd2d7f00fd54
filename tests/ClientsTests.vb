Imports HostStub

''' <summary>Clients as its callers use it: group commands, and the arguments the simulator starts the program with.</summary>
<Collection("program")>
Public Class ClientsTests
    ''' <summary>
    ''' One Harness is shared by every test class in the "program" collection, so its host and form
    ''' carry state from test to test, and xUnit runs the tests of one collection one after another.
    ''' </summary>
    Private ReadOnly h As Harness

    Public Sub New(harness As Harness)
        h = harness
    End Sub

    <Fact>
    Public Sub GroupCommandsAreAnsweredTogether()
        ' The steps run inside one call on the form's UI thread. Each step's result is turned into
        ' a string, so the whole sequence can be compared at once.
        Dim result = h.Run(Function()
                               Dim steps As New List(Of String) From {
                                   Clients.Send_CommandGroup("10").ToString(),
                                   Clients.Send_Command("21") & ":" & Clients.C_Parameter(0),
                                   Clients.Send_CommandGroup("305;W3;1").ToString(),
                                   Clients.Send_CommandGroup("304;W3").ToString(),
                                   Clients.Send_CommandGroup("11").ToString(),
                                   String.Join("/", Clients.Answerlist),
                                   Clients.Send_CommandGroup("10").ToString(),
                                   Clients.Send_CommandGroup("304;W9").ToString(),
                                   Clients.Send_CommandGroup("11") & ":" & Clients.C_Parameter(0),
                                   Clients.Send_CommandGroup("11") & ":" & Clients.C_Parameter(0)}
                               Return steps.ToArray()
                           End Function)
        ' Traced through the stub host, the group answer starts with "1;2" for two commands. Then
        ' comes "1" for 305, "1;1" for 304 reading back the state just set, and a closing "1",
        ' which joins to "1;2/1/1;1/1". A plain command while a group is open is expected to fail.
        ' In the second group, 304;W9 gets "0;Unknown turnout W9", so the group is expected to
        ' fail, and an 11 with no open group is expected to be refused.
        Assert.Equal({"True", "False:Gruppen Kommandos verwenden!", "True", "True", "True", "1;2/1/1;1/1",
                      "True", "True", "False:Fehler innerhalb der Gruppe", "False:Gruppen Komando ist nicht aktiv"}, result)
        ' The group left W3 at 1 on the shared host. Setting it back to 0 keeps that out of later
        ' tests.
        h.Host.Execute("305;W3;0")
    End Sub

    ''' <summary>The program as the simulator starts it, in a process of its own, against a host on other ports.</summary>
    <Fact>
    Public Sub SimulatorStartsThePluginWithItsArgumentsAndRestartsIt()
        Dim dir As String = Path.Combine(h.DataDir, "plugin")
        Directory.CreateDirectory(dir)
        ' A host of its own on 31295/31296 keeps the child process away from the harness host on
        ' 31285/31286, and its log is discarded.
        Dim host As New Host(Path.Combine(Path.GetDirectoryName(GetType(Host).Assembly.Location), "example.layout"), 31295, 31296) With {.Log = TextWriter.Null}
        host.Start()
        Dim exe As String = GetType(MBS_SK).Assembly.Location
        Try
            ' The command line gives the data directory, the locale and both ports.
            Process.Start(New ProcessStartInfo("mono", """" & exe & """ /DataDir:" & dir & " /Locale:de-DE /CommandPort:31295 /EventPort:31296") With {.UseShellExecute = False})
            ' The arrival of 43;0 and 250;0 at the host shows that the plug-in has connected and
            ' asked for the camera list.
            Harness.WaitFor(Function() host.Received.Contains("43;0") AndAlso host.Received.Contains("250;0"), "the plug-in to connect and read the layout")
            Assert.True(File.Exists(Path.Combine(dir, "VELSADEX.dat")))
            ' A 130, the selection query, is taken as the sign that the plug-in's timers are
            ' running.
            Harness.WaitFor(Function() host.Received.Contains("130"), "the plug-in's timers")
            host.SendEvent("20")
            ' Event 20 is expected to make the plug-in start again, which shows as a second 41;0.
            Harness.WaitFor(Function() host.Received.Where(Function(c) c = "41;0").Count = 2, "the plug-in to start again")
        Finally
            ' The Process that Process.Start returns is not kept. Instead, every process whose
            ' /proc command line contains this data directory is killed, including one begun by
            ' the restart. Errors, such as a process that ended in the meantime, are ignored.
            For Each pid In Directory.GetDirectories("/proc").Select(Function(d) Path.GetFileName(d)).Where(Function(d) d.All(AddressOf Char.IsDigit))
                Try
                    If File.ReadAllText("/proc/" & pid & "/cmdline").Contains("/DataDir:" & dir) Then Process.GetProcessById(CInt(pid)).Kill()
                Catch ex As Exception
                End Try
            Next
            host.Stop()
        End Try
    End Sub
End Class
