' Console of the host stand-in: HostStub.exe [layout file] [command port] [event port].
' A line that starts with a digit is sent to the plug-in as an event (150;Lok1;W1, 151;Lok1;W1,
' 40;Cam2, 20); "select A;B" selects objects as a click on the layout would; "quit" ends it.
Module Program
    Sub Main(args() As String)
        Dim layoutFile As String = If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "example.layout"))
        Dim host As New Host(layoutFile, If(args.Length > 1, CInt(args(1)), 31285), If(args.Length > 2, CInt(args(2)), 31286))
        host.Start()
        Console.WriteLine("Host stand-in: layout " & host.LayoutNumber & " from " & layoutFile)
        Do
            Dim line As String = Console.ReadLine()
            If line Is Nothing Then
                Threading.Thread.Sleep(Threading.Timeout.Infinite)
            ElseIf line = "quit" Then
                Exit Do
            ElseIf line.StartsWith("select") Then
                host.SelectObjects(line.Substring(6).Trim().Split({";"c}, StringSplitOptions.RemoveEmptyEntries))
            ElseIf line <> "" AndAlso Char.IsDigit(line(0)) Then
                host.SendEvent(line)
            End If
        Loop
        host.Stop()
    End Sub
End Module
