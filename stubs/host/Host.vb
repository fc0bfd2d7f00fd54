' Stand-in for the layout simulator (the host program that starts this plug-in). It serves the
' command link (one answer line per command line: "1;..." on success, "0;reason" on failure, a
' bare "1" for an empty list) and the event link on 127.0.0.1, keeps the layout's state from a
' layout file, and prints each command it receives and what it did.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class Host
    Private ReadOnly commandListener, eventListener As TcpListener
    Private ReadOnly eventWriters As New List(Of StreamWriter)
    Private ReadOnly commandClients As New List(Of TcpClient)
    Private ReadOnly gate As New Object
    Private ReadOnly inv As CultureInfo = CultureInfo.InvariantCulture

    Public LayoutNumber As String = "1"
    ''' <summary>Turnout name → list (4, 5 or 6) and state.</summary>
    Public ReadOnly Turnouts As New Dictionary(Of String, String())
    ''' <summary>Track name → x, y, z and the value 303 answers.</summary>
    Public ReadOnly Tracks As New Dictionary(Of String, String())
    Public ReadOnly Locos As New Dictionary(Of String, String)
    Public ReadOnly Cameras As New List(Of String)
    ''' <summary>Label objects the plug-in made (134/135/137): name → x, y, z.</summary>
    Public ReadOnly Labels As New Dictionary(Of String, String())
    ''' <summary>Names selected on the layout, what 130 answers.</summary>
    Public ReadOnly Selection As New List(Of String)
    Public ReadOnly Marked As New List(Of String)
    ''' <summary>Every command line received, in order.</summary>
    Public ReadOnly Received As New List(Of String)
    Public Camera As String = ""
    Public Running As Boolean = False
    Public Log As TextWriter = Console.Out

    Public Sub New(layoutFile As String, commandPort As Integer, eventPort As Integer)
        For Each line As String In File.ReadAllLines(layoutFile)
            Dim f() As String = line.Split(";"c)
            Select Case f(0)
                Case "layout" : LayoutNumber = f(1)
                Case "turnout" : Turnouts(f(1)) = {f(2), f(3)}
                Case "track" : Tracks(f(1)) = {f(2), f(3), f(4), f(5)}
                Case "loco" : Locos(f(1)) = f(2)
                Case "camera" : Cameras.Add(f(1))
            End Select
        Next
        commandListener = New TcpListener(IPAddress.Loopback, commandPort)
        eventListener = New TcpListener(IPAddress.Loopback, eventPort)
    End Sub

    Public Sub Start()
        commandListener.Start()
        eventListener.Start()
        Background(Sub() AcceptLoop(commandListener, AddressOf ServeCommands))
        Background(Sub() AcceptLoop(eventListener, AddressOf AddEventClient))
    End Sub

    ''' <summary>As the simulator quits: no new links, and the open ones are closed.</summary>
    Public Sub [Stop]()
        commandListener.Stop()
        eventListener.Stop()
        SyncLock gate
            For Each w As StreamWriter In eventWriters
                Try : w.Dispose() : Catch : End Try
            Next
            eventWriters.Clear()
            For Each c As TcpClient In commandClients
                Try : c.Client.Shutdown(SocketShutdown.Both) : Catch : End Try
            Next
            commandClients.Clear()
        End SyncLock
    End Sub

    Private Shared Sub Background(work As ThreadStart)
        Dim t As New Thread(work) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Shared Sub AcceptLoop(listener As TcpListener, serve As Action(Of TcpClient))
        Try
            Do
                Dim client As TcpClient = listener.AcceptTcpClient()
                Background(Sub() serve(client))
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub AddEventClient(client As TcpClient)
        SyncLock gate
            eventWriters.Add(New StreamWriter(client.GetStream()) With {.AutoFlush = True})
        End SyncLock
    End Sub

    ''' <summary>Sends one event line to every plug-in connected to the event link.</summary>
    Public Sub SendEvent(line As String)
        SyncLock gate
            For Each w As StreamWriter In eventWriters.ToList()
                Try
                    w.WriteLine(line)
                Catch ex As IOException
                    eventWriters.Remove(w)
                End Try
            Next
        End SyncLock
        Log.WriteLine("event  " & line)
    End Sub

    ''' <summary>What a click on the layout does: these names are selected (130 answers them).</summary>
    Public Sub SelectObjects(ParamArray names() As String)
        SyncLock gate
            Selection.Clear()
            Selection.AddRange(names)
        End SyncLock
        Log.WriteLine("select " & String.Join(";", names))
    End Sub

    Private Sub ServeCommands(client As TcpClient)
        SyncLock gate
            commandClients.Add(client)
        End SyncLock
        Using reader As New StreamReader(client.GetStream()), writer As New StreamWriter(client.GetStream())
            Dim group As List(Of String) = Nothing
            Try
                Do
                    Dim line As String = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    If line = "10" Then
                        group = New List(Of String)
                        Log.WriteLine("cmd    10 (group begins)")
                    ElseIf line = "11" AndAlso group IsNot Nothing Then
                        writer.WriteLine("1;" & group.Count)
                        For Each c As String In group
                            writer.WriteLine(Execute(c))
                        Next
                        writer.WriteLine("1")
                        writer.Flush()
                        group = Nothing
                    ElseIf group IsNot Nothing Then
                        group.Add(line)
                    Else
                        writer.WriteLine(Execute(line))
                        writer.Flush()
                    End If
                Loop
            Catch ex As IOException
            End Try
        End Using
        client.Close()
    End Sub

    Private Shared Function List(items As IEnumerable(Of String)) As String
        Return String.Join(";", {"1"}.Concat(items))
    End Function

    ''' <summary>Carries out one command against the layout's state and returns the answer line.</summary>
    Public Function Execute(line As String) As String
        Dim answer As String
        SyncLock gate
            SyncLock Received
                Received.Add(line)
            End SyncLock
            answer = Reply(line.Split(";"c))
        End SyncLock
        Log.WriteLine("cmd    " & line & "  ->  " & answer)
        Return answer
    End Function

    Private Function Reply(f() As String) As String
        Dim arg = Function(i As Integer) If(i < f.Length, f(i), "")
        Select Case f(0)
            Case "41", "43" : Return "1"
            Case "21" : Return "1;" & LayoutNumber
            Case "300"
                If arg(1) = "0" Then Return List(Tracks.Keys)
                Return List(From t In Turnouts Where t.Value(0) = arg(1) Select t.Key)
            Case "304"
                If Not Turnouts.ContainsKey(arg(1)) Then Return "0;Unknown turnout " & arg(1)
                Return "1;" & Turnouts(arg(1))(1)
            Case "305"
                If Not Turnouts.ContainsKey(arg(1)) Then Return "0;Unknown turnout " & arg(1)
                Turnouts(arg(1))(1) = arg(2)
                Return "1"
            Case "350" : Return List(Locos.Keys)
            Case "250" : Return List(Cameras)
            Case "271"
                If Not Cameras.Contains(arg(1)) Then Return "0;Unknown camera " & arg(1)
                Camera = arg(1)
                Return "1"
            Case "370"
                If Not Locos.ContainsKey(arg(1)) Then Return "0;Unknown loco " & arg(1)
                Return "1;" & Locos(arg(1))
            Case "371"
                If Not Locos.ContainsKey(arg(1)) Then Return "0;Unknown loco " & arg(1)
                Locos(arg(1)) = arg(3)
                Return "1"
            Case "50" : Return "1;" & Running.ToString()
            Case "51"
                Running = Boolean.Parse(arg(1))
                Return "1"
            Case "130" : Return List(Selection)
            Case "131"
                If Not Exists(arg(2)) Then Return "0;Unknown object " & arg(2)
                If arg(1) = "0" Then
                    Selection.Clear()
                    Selection.Add(arg(2))
                ElseIf Not Marked.Contains(arg(2)) Then
                    Marked.Add(arg(2))
                End If
                Return "1"
            Case "500" : Return List(Tracks.Keys.Concat(Turnouts.Keys).Concat(Labels.Keys))
            Case "134"
                Labels(arg(2)) = {"0", "0", "0"}
                Return "1"
            Case "135", "137"
                If Not Labels.ContainsKey(arg(1)) Then Return "0;Unknown object " & arg(1)
                Labels(arg(2)) = CType(Labels(arg(1)).Clone(), String())
                If f(0) = "137" Then Labels.Remove(arg(1))
                Return "1"
            Case "136"
                If Not Labels.Remove(arg(1)) Then Return "0;Unknown object " & arg(1)
                Selection.Remove(arg(1))
                Return "1"
            Case "103"
                If Not Labels.ContainsKey(arg(1)) Then Return "0;Unknown object " & arg(1)
                Labels(arg(1)) = {arg(2), arg(3), arg(4)}
                Return "1"
            Case "107", "502"
                If Not Labels.ContainsKey(arg(1)) Then Return "0;Unknown object " & arg(1)
                Return "1"
            Case "102"
                If Not Tracks.ContainsKey(arg(1)) Then Return "0;Unknown track " & arg(1)
                Return List(Tracks(arg(1)).Take(3))
            Case "303"
                If Not Tracks.ContainsKey(arg(1)) Then Return "0;Unknown track " & arg(1)
                Return "1;" & Tracks(arg(1))(3)
        End Select
        Return "0;Unknown command " & f(0)
    End Function

    Private Function Exists(name As String) As Boolean
        Return Tracks.ContainsKey(name) OrElse Turnouts.ContainsKey(name) OrElse Locos.ContainsKey(name) OrElse Labels.ContainsKey(name)
    End Function
End Class
