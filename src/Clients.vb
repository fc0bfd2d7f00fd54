' Keeps a text client for a server over two TCP links: one carries commands and their replies line
' by line, and the other only delivers event lines from the server. Connect opens both links and
' starts a background reader that hands each event line to EventDelegat; Disconnect sets the
' shared end flag before closing so that reader stops quietly. Single commands go through
' Send_Command, while batches are framed by Send_CommandGroup with "10" and "11", and the Group
' flag keeps the two paths apart. Outcomes are left in the shared fields ResultCode, ResultLength,
' C_Parameter and CE_Error for the caller to read after each call, and messages come from a
' German/English pair table through LG.
Imports System.Net.Sockets
Imports System.Threading.Thread
Imports System.IO

Module Clients

    ''' <summary>
    ''' Signature of the handler that receives each event line read by GetEvent.
    ''' </summary>
    Public Delegate Sub MBSEDelegate(EText As String)
    ''' <summary>
    ''' Starts True, so every send path reports no connection until Connect has succeeded;
    ''' GetEvent's loop runs only while it is False.
    ''' </summary>
    Private Clients_End As Boolean = True                                            'Server Verbindung beendet
    Private C_Client, E_Client As TcpClient
    Private C_Stream, E_Stream As NetworkStream
    Private C_Write As StreamWriter
    Private C_Read, E_Read As StreamReader
    ''' <summary>
    ''' Holds either the reply fields of the last command with the status field removed, or a single
    ''' localized error message.
    ''' </summary>
    Public C_Parameter As List(Of String) = New List(Of String)                      'Txt Ergebnisliste
    Public CE_Error As Exception                                                     'Error Meldungen
    Private EventThread As Threading.Thread
    ''' <summary>
    ''' For a closed group this instead becomes a string with one digit per answer line, e.g. "110".
    ''' </summary>
    Public ResultCode As String                                                      'Ergebnis Code 0= Fehler, 1= OK
    ''' <summary>
    ''' Counts the reply fields including the status field, so "1;a;b" gives 3 while C_Parameter
    ''' keeps 2.
    ''' </summary>
    Public ResultLength As Integer                                                   'Anzahl der Parameter
    Public EventDelegat As MBSEDelegate                                              'Event Nachricht vom Server
    Private Answers As Integer
    Public Group As Boolean = False                                                  'Änderungen werden gesammelt
    Public Answerlist As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Laid out as pairs, German at an even index and English at the next odd index; LG compares
    ''' against the even entries only.
    ''' </summary>
    Dim textlanguage() As String = {"Verbindungsfehler Event", "Connection Error Event",
                                   "Keine Verbindung zum Server", "No conneced Server ",
                                   "Gruppen Kommandos verwenden!", "use groups commands",
                                   "Beginn", "start",
                                   "Gruppen Komando ist bereits aktiv", "Group command is already active",
                                   "Gruppen Komando ist nicht aktiv", "groups command is not active",
                                   "Fehler innerhalb der Gruppe", "Error within the group"}
    Public Function Connect(Optional IP As String = "127.0.0.1", Optional Port1 As Integer = 31285, Optional Port2 As Integer = 31286) As Boolean
        ' When an earlier Connect succeeded and the command link is still up, the existing links
        ' are reused and nothing is reopened.
        If Not Clients_End Then
            If C_Client.Connected Then
                Return True
            End If
        End If
        ' PlugIn Verbindunge
        If IsPlugin Then
            Port1 = CommandPort
            Port2 = EventPort
        End If

        C_Client = New TcpClient
        E_Client = New TcpClient
        ' The command link is opened before the event link; if either fails, the exception is kept
        ' in CE_Error and the end flag stays as it was.
        Try
            C_Client.Connect(IP, Port1)                                                    'Client Event Verbindung herstellen
            C_Stream = C_Client.GetStream()
            C_Write = New StreamWriter(C_Stream)
            C_Read = New StreamReader(C_Stream)
            E_Client.Connect(IP, Port2)
            E_Stream = E_Client.GetStream()
            E_Read = New StreamReader(E_Stream)
        Catch ex As Exception
            CE_Error = ex
            Return False
        End Try

        ' Must be cleared before the thread starts, otherwise GetEvent's loop would exit at once.
        Clients_End = False
        EventThread = New Threading.Thread(AddressOf GetEvent)
        EventThread.IsBackground = True
        EventThread.Start()

        Return True
    End Function
    Public Function Disconnect() As Boolean            'Client Verbindung beenden
        ' Set first so that the read error GetEvent gets from the closed stream does not raise its
        ' message box.
        Clients_End = True
        C_Client.Close()
        C_Stream.Close()
        C_Write.Close()
        C_Read.Close()
        E_Client.Close()
        E_Stream.Close()
        E_Read.Close()

        ' A failed abort is reported through CE_Error and a False result.
        If EventThread.IsAlive Then
            Try
                EventThread.Abort()
            Catch ex As Exception
                CE_Error = ex
                Return False
            End Try
        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs on the background thread, so EventDelegat is also called on that thread. The loop ends
    ''' when the host closes the link, or on a read error, with one message box unless Disconnect
    ''' closed the link.
    ''' </summary>
    Public Sub GetEvent()
        Dim ht As IntPtr = MBS_SK.Handle
        Dim EText As String
        Try
            While Not Clients_End
                ' ReadLine blocks until the server sends a line; Nothing means the server closed
                ' the event link.
                EText = E_Read.ReadLine()
                If Not IsNothing(EText) Then EventDelegat(EText) Else Exit While
            End While
        Catch ex As Exception
            If Not Clients_End Then MessageBox.Show(ex.Message, LG("Verbindungsfehler Event"))
        End Try

    End Sub
    Public Function Send_Command(Command As String) As Boolean          'Ein Txt Command Senden Send_Command("1")
        ' Every call resets the shared results, so callers see only this command's outcome.
        C_Parameter.Clear()
        CE_Error = Nothing
        If Clients_End Then
            ResultCode = "0"
            C_Parameter = {LG("Keine Verbindung zum Server")}.ToList
            Return ResultCode = "1"
        End If
        ' Group framing commands, and any command while a group is open, are refused here; with
        ' English selected LG("Beginn") is "start", so "start" is refused too.
        If (Command = "10" Or Command = "11") Or (Group) Or (Command = LG("Beginn")) Or (Command = "End") Then
            ResultCode = "0"
            C_Parameter = {LG("Gruppen Kommandos verwenden!")}.ToList
            Return ResultCode = "1"
        End If
        Try
            C_Write.WriteLine(Command)
            C_Write.Flush()
            ' The reply is one line split on ";"; its first field is the status, where "1" means
            ' success.
            C_Parameter = C_Read.ReadLine.Split(";").ToList
            Dim ErrorCode As String = C_Parameter.Item(0)
            ResultLength = C_Parameter.Count
            ' A reply that holds only a status, e.g. "0", keeps that single field in C_Parameter.
            If ResultLength > 1 Then C_Parameter.RemoveAt(0)
            ResultCode = ErrorCode
            Return ErrorCode = "1"
        Catch ex As Exception
            CE_Error = ex
            ResultCode = "0"
            Return ResultCode = "1"
        End Try
    End Function
    Public Function Send_CommandGroup(Command As String) As Boolean 'Ein Txt Command Senden Send_Command("1") Fire oder Stream

        ' Opening a group sends "10" and reads no reply, commands inside the group are sent
        ' without reading replies, and closing with "11" reads all answers at once.
        Select Case Command
            Case "10", LG("Beginn")
                C_Parameter.Clear()
                CE_Error = Nothing
                ' Groups cannot be nested: a second begin is refused without writing to the
                ' server.
                If Group Then
                    ResultCode = "0"
                    C_Parameter = {LG("Gruppen Komando ist bereits aktiv")}.ToList
                    Return ResultCode = "1"
                End If
                If Clients_End Then
                    ResultCode = "0"
                    C_Parameter = {LG("Keine Verbindung zum Server")}.ToList
                    Return ResultCode = "1"
                End If
                C_Write.WriteLine("10")
                C_Write.Flush()
                ' Group is known to be False here, so this sets it True, and from then on
                ' Send_Command refuses.
                If Group = False Then Group = Not Group
                ResultCode = "1"
                Return ResultCode = "1"

            Case "11", "End"
                C_Parameter.Clear()
                CE_Error = Nothing
                Dim Answer As String = "0"
                ResultCode = ""
                Answerlist.Clear()
                If Group = False Then
                    ResultCode = "0"
                    C_Parameter = {LG("Gruppen Komando ist nicht aktiv")}.ToList
                    Return ResultCode = "1"
                End If
                If Clients_End Then
                    ResultCode = "0"
                    C_Parameter = {LG("Keine Verbindung zum Server")}.ToList
                    Return ResultCode = "1"
                End If
                C_Write.WriteLine("11")
                C_Write.Flush()
                ' Group is cleared before the answers are read, so a failure while reading still
                ' leaves the group closed.
                If Group Then Group = Not Group

                ' The first answer line carries a count in its second ";" field; for "x;2" the
                ' loop then reads 3 more lines, the count plus one.
                Answer = C_Read.ReadLine()
                Answerlist.Add(Answer)
                Dim tword As String() = Answer.Split(";")
                Answers = CInt(tword(1))
                For x = 1 To Answers + 1
                    Answer = C_Read.ReadLine()
                    Answerlist.Add(Answer)
                    ' Each answer that starts with "1" adds "1" to ResultCode and any other adds
                    ' "0", so a single failed line makes the whole group report False.
                    If Answer.StartsWith("1") Then
                        ResultCode = ResultCode & "1"
                    Else
                        ResultCode = ResultCode & "0"
                    End If
                Next
                If ResultCode.Contains("0") Then
                    C_Parameter = {LG("Fehler innerhalb der Gruppe")}.ToList
                End If
                Return Not ResultCode.Contains("0")

            Case Else
                C_Parameter.Clear()
                CE_Error = Nothing

                ' Commands sent outside an open group are refused.
                If Group = False Then
                    ResultCode = "0"
                    C_Parameter = {LG("Gruppen Komando ist nicht aktiv")}.ToList
                    Return ResultCode = "1"
                End If
                If Clients_End Then
                    ResultCode = "0"
                    C_Parameter = {LG("Keine Verbindung zum Server")}.ToList
                    Return ResultCode = "1"
                End If
                ' No reply is read here; the server's answers are collected when the group is
                ' closed.
                C_Write.WriteLine(Command)
                C_Write.Flush()
                ResultCode = "1"
                Return ResultCode = "1"

        End Select

        Return ResultCode = "1"
    End Function
    ''' <summary>
    ''' Returns True only when exactly four recognised options were found; the count is of matches,
    ''' so an option given twice counts twice.
    ''' </summary>
    Public Function ReadData() As Boolean
        Dim Parameters As Integer = 0

        If My.Application.CommandLineArgs.Count = 0 Then Return False

        For Each var As String In My.Application.CommandLineArgs
            Select Case True
                Case var.StartsWith("/DataDir:")
                    ' Remove(0, n) strips the option name, where n is its length, e.g. 9 for
                    ' "/DataDir:".
                    DataDir = var.Remove(0, 9)
                    Parameters += 1
                Case var.StartsWith("/Locale:")
                    Locale = var.Remove(0, 8)
                    Parameters += 1
                Case var.StartsWith("/CommandPort:")
                    CommandPort = var.Remove(0, 13)
                    Parameters += 1
                Case var.StartsWith("/EventPort:")
                    EventPort = var.Remove(0, 11)
                    Parameters += 1
            End Select
        Next

        If Parameters = 4 Then Return True Else Return False
    End Function

#Region "Optionen"
    Public DataFile As String                                                   'Streckendatei
    Public DataDir As String = ""                                               'Verzeichnis
    Public Locale As String = "de-DE"                                           'Sprache en-US
    ''' <summary>
    ''' Kept as strings from the command line and converted when Connect uses them as ports.
    ''' </summary>
    Public CommandPort As String = "31285"
    Public EventPort As String = "31286"
    Public IsPlugin As Boolean = False
    Public MakeFile As Boolean = False
#End Region

    ''' <summary>
    ''' Returns the text unchanged when the German menu item is checked; otherwise it returns the
    ''' English entry after the matching German one, e.g. "Beginn" at index 6 gives "start", or an
    ''' empty string when nothing matches.
    ''' </summary>
    Private Function LG(ByVal text As String) As String
        Dim it As Integer = 0 , resulttext As String = ""
        If MBS_SK.DeutschToolStripMenuItem.Checked Then Return (text)

        While it <= UBound(textlanguage)
            If text = textlanguage(it) Then
                resulttext = textlanguage(it + 1)
                Exit While
            End If
            ' Steps by two so that only German entries are compared.
            it = it + 2
        End While
        Return (resulttext)
    End Function

End Module
