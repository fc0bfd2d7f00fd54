' Runs startup, connection handling and incoming-event handling for the plugin form, and fills two
' list views from files named after the layout. On load it restores window settings from the
' `.dat` file and fixes the thread culture to use a "." decimal separator. If auto-connect is
' checked, it connects to a local server and then calls `init` and `init2`, which load the saved
' rows and add or mark entries from the server's replies. Server events reach `MBSEvent`, which
' passes them to the UI thread and on to `EventEvaluate`. For code 150, `weichen_strecken_stellen`
' moves a per-slot cursor through `weichen1` and sends the matching `stellung1` value. `WriteFile`
' saves the settings that `ReadFile` restores, in the same line order.
Imports VELSADEX.Clients
Imports System.IO
Imports System.Globalization

Partial Public Class MBS_SK

    Dim Splash As Splash
    Dim listviewdatei2 As String
    Dim textl As String = My.Resources.form1_enDE_msgbox
    ''' <summary>
    ''' Each line of the message resource becomes one element, split on CR LF.
    ''' </summary>
    Dim meldungen_de_en() As String = Split(My.Resources.form1_enDE_msgbox, vbCrLf)

    ''' <summary>
    ''' Bound to `EventEvaluate`; `MBSEvent` invokes it through the form so that event handling runs
    ''' on the UI thread.
    ''' </summary>
    Dim SetEventMain As New Clients.MBSEDelegate(AddressOf EventEvaluate)

    ''' <summary>
    ''' Parallel to `stellung1`: row i belongs to the slot whose name is in
    ''' `gestartete_streckenlok(i)`, and column ii holds the name whose position is `stellung1(i,
    ''' ii)`. An empty string ends a row.
    ''' </summary>
    Dim weichen1(50, 100) As String
    Dim stellung1(50, 100) As String

    ''' <summary>
    ''' Row i matches row i of ListView2. Filled from the comma lists in sub-items 6 and 7 by the
    ''' `setze_alle_schienen_*` methods, and extended while `fahrspureinlesem` is set.
    ''' </summary>
    Public Alle_schienen1(50, 1000) As String
    Public Alle_schienen_zeit(50, 1000) As Integer

    ''' <summary>
    ''' Time value stored with each recorded entry; it is reset to 0 when a recording starts at
    ''' index 0.
    ''' </summary>
    Dim stopuhr_zeit As Integer = 0

    Public form4_info4_form As Boolean = False

    Dim fahrspureinlesem As Boolean = False
    ''' <summary>
    ''' Next column to write in `Alle_schienen1` and `Alle_schienen_zeit` while recording. It is a
    ''' single counter, not one per row.
    ''' </summary>
    Dim fahrnummmer As Integer = 0

    Dim gestartete_streckenlok(50) As String
    ''' <summary>
    ''' Per-slot cursor into `weichen1`: the index of the entry expected next for that slot.
    ''' </summary>
    Dim weichen_next(100) As Integer

    Public text_Author As String = "Max Muster"
    Public Text_email As String = "https://www.3d-modellbahn.de/user/beispiel"
    Public Text_forum As String = "https://www.3d-modellbahn.de/forum/thema/8337"

    Dim versionsnummer As String = "0.921"

    ''' <summary>
    ''' Used as the window position until `ReadFile` replaces it with stored values.
    ''' </summary>
    Dim posix As Integer = 100
    Dim posiy As Integer = 100
    ''' <summary>
    ''' Holds a `FormWindowState` value as an integer, both as read from and as written to the
    ''' `.dat` file.
    ''' </summary>
    Dim formState As Integer = 0
    Dim hiden As Boolean = False
    Dim zordern As Boolean = True
    Dim zordern2 As Boolean = False

    Dim ausgewählte_strecke As Integer = 0
    Dim ausgewählte_weiche As Integer = 0

    Dim joypad_aktive As Boolean = False
    Dim tastatur_aktive As Boolean = False

    Dim pscroll As Point = Me.AutoScrollPosition
    Dim Streck_fenster As Boolean = True
    Dim Lok_fenster As Boolean = True

    Dim weichbearbeit As Boolean = True

    Dim tastaturlok_tempo As Double = 0
    Public msgbox_antwort As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The German-culture check only sets the default language. `ReadFile` can overwrite both menu
    ''' checks, so the culture is set only after the file has been read, and `make_Sprache` runs
    ''' again.
    ''' </summary>
    Private Sub MBS_SK_Load(sender As Object, e As EventArgs) Handles Me.Load
        If System.Threading.Thread.CurrentThread.CurrentCulture.EnglishName = "German (Germany)" Then
            DeutschToolStripMenuItem.Checked = True
            EnglischToolStripMenuItem.Checked = False
        Else
            EnglischToolStripMenuItem.Checked = True
            DeutschToolStripMenuItem.Checked = False
        End If
        make_Sprache()
        text_Version = "VELSADEX vers. " & versionsnummer

        Text_plugin_name = "SK1"
        Timer2.Interval = 10
        Timer2.Stop()
        Clients.EventDelegat = New Clients.MBSEDelegate(AddressOf MBSEvent)
        IsPlugin = True
        MakeFile = True
        If IsPlugin Then
            IsPlugin = Clients.ReadData()
        End If
        Me.Height = 397
        Me.Width = 496
        If MakeFile Then
            ' The settings file is named after the entry assembly, for example `Plugin.exe` gives
            ' `Plugin.dat`, and goes into `DataDir` when that is set.
            DataFile = System.Reflection.Assembly.GetEntryAssembly().GetName().Name + ".dat"
            If DataDir <> "" Then DataFile = Join({DataDir, DataFile}, "\")
            ' A missing file is created empty. `ReadFile` skips empty files, so the field defaults
            ' stay in place on the first start.
            If Not My.Computer.FileSystem.FileExists(DataFile) Then
                Dim file As System.IO.FileStream
                file = System.IO.File.Create(DataFile)
                file.Close()
            Else
                Call ReadFile()
            End If
        End If
        If DeutschToolStripMenuItem.Checked Then
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE")
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE")
        End If
        If EnglischToolStripMenuItem.Checked Then
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US")
        End If
        make_Sprache()

        ' From here on the thread uses a clone of the chosen culture with "." as the decimal
        ' separator. Because of this, `WriteFile` writes the opacity with a period, which `Val` in
        ' `ReadFile` parses.
        cAktiveRegion = Globalization.CultureInfo.CurrentCulture.Clone()
        cAktiveRegion.NumberFormat.NumberDecimalSeparator = "."

        System.Threading.Thread.CurrentThread.CurrentCulture = cAktiveRegion

        Me.TopMost = True
        If AutomVerbindungToolStripMenuItem.Checked Then
            MSIConnect.Enabled = False
            MSIDisconnect.Enabled = True
            MSIConnect.PerformClick()
            ' Retries without limit until the connection succeeds. Answering No ends the process
            ' at once through `End`, so no closing handler runs.
            While Not Clients.Connect("127.0.0.1", 31285, 31286)
                Dim ant As Integer = msgbox1(Clients.CE_Error.Message & vbCrLf & vbCrLf & LG("Modellbahnstudio muss gestartet sein.") & vbCrLf & LG("Nein beendet PlugIn.") & vbCrLf & LG("Modellbahnstudio gestartet?"), vbYesNo, LG("Verbindungsfehler"))
                If ant = vbNo Then
                    End
                End If
            End While
            ' The settings are read a second time after connecting, so values in the file override
            ' anything changed before this point.
            If MakeFile Then
                ReadFile()
            End If
            Clients.Send_Command("41;0") ' Meldung dass Zentrale MBS das Plugin nutzt.
            Clients.Send_Command("43;0") ' Meldung dass Automatisch alle Loks und Funktionen lesen starten
            MSIConnect.Enabled = False
            MSIDisconnect.Enabled = True
            MSIConnect.Visible = False
            MSIDisconnect.Visible = True
            Clients.Group = False
            ' `init` and `init2` send commands and read `C_Parameter`, so they run only after
            ' `Connect` has succeeded.
            init()
            init2()
            lok_kamera_einlesen()
            Timer3.Start()
            Timer5.Start()
        Else
            MSIConnect.Enabled = True
            MSIDisconnect.Enabled = False
            MSIConnect.Visible = True
            MSIDisconnect.Visible = False
            Timer3.Stop()
            Timer5.Stop()
        End If
        Me.Location = New Point(posix, posiy)
        If hiden = True Then
            Me.Visible = False
        Else
            Me.Visible = True
        End If
        Me.TopMost = zordern
        If zordern = True Then
            FensterImmerImVordergrundToolStripMenuItem.Checked = True
        Else
            FensterImmerImVordergrundToolStripMenuItem.Checked = False
        End If
        If zordern2 = True Then
            Me.TopMost = False
            Timer1.Enabled = True
            FensterVorMBSToolStripMenuItem.Checked = True
        Else
            FensterVorMBSToolStripMenuItem.Checked = False
            Timer1.Enabled = False
        End If
        If formState = FormWindowState.Normal Then
            Me.WindowState = FormWindowState.Normal
        ElseIf formState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Minimized
        ElseIf formState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Maximized
        End If

        Me.Opacity = f_transparenz
        ' Opacity is a fraction, so 0.85 becomes 85 and the combo box shows "85%".
        Dim a2 As Integer = f_transparenz * 100
        ToolStripComboBox1.Text = a2 & "%"

        ' `AutoScrollPosition` reads back as negative coordinates, and `WriteFile` stores those
        ' values as they are. The sign is flipped here so they can be assigned again as positive
        ' offsets.
        autoscrollx = autoscrollx * -1
        autoscrolly = autoscrolly * -1

    End Sub

    ''' <summary>
    ''' `answer` is a local that is never assigned, so both `If` checks compare against its default
    ''' of 0. Only the settings file depends on `MakeFile`.
    ''' </summary>
    Private Sub MBS_SK_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim answer As Integer
        If answer = vbYes Then
            lvw_WriteData(ListView1, listviewdatei)
        End If
        If answer = vbYes Then
            lvw_WriteData(ListView2, listviewdatei2)
        End If
        If MakeFile Then
            WriteFile()
        End If
    End Sub

    ''' <summary>
    ''' `Invoke` runs `EventEvaluate` on the thread that owns the form and waits for it to finish,
    ''' so the caller blocks until the event has been handled.
    ''' </summary>
    Public Sub MBSEvent(ByVal EText As String)
        Me.Invoke(SetEventMain, EText)
    End Sub

    ''' <summary>
    ''' This sequence repeats the automatic connect in MBS_SK_Load, so changes must be made in both
    ''' places.
    ''' </summary>
    Private Sub MSIConnect_Click(sender As Object, e As EventArgs) Handles MSIConnect.Click
        ' Unlike the auto-connect loop in the load handler, a failure here shows one message and
        ' leaves the form disconnected.
        If Not Clients.Connect("127.0.0.1", 31285, 31286) Then
            MessageBox.Show(Clients.CE_Error.Message, LG("Verbindungsfehler"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MSIConnect.Visible = False
            MSIDisconnect.Visible = True

            If Clients.MakeFile Then
                Call ReadFile()
            End If
            Clients.Send_Command("41;0") ' Meldung dass Zentrale MBS das Plugin nutzt.
            Clients.Send_Command("43;0") ' Meldung dass Automatisch alle Loks und Funktionen lesen starten

            MSIConnect.Enabled = False
            MSIDisconnect.Enabled = True
            Clients.Group = False
            init()
            init2()
            lok_kamera_einlesen()
            Timer3.Start()
            Timer5.Start()
        End If
    End Sub

    Private Sub MSIDisconnect_Click(sender As Object, e As EventArgs) Handles MSIDisconnect.Click
        Clients.Disconnect()
        ' The settings file is written on every disconnect, not only when the form closes.
        If Clients.MakeFile Then
            WriteFile()
        End If
        MSIConnect.Enabled = True
        MSIDisconnect.Enabled = False
        Clients.Group = False
        Timer3.Stop()
        Timer5.Stop()
        MSIConnect.Visible = True
        MSIDisconnect.Visible = False
    End Sub

    Private Sub MSIHilfe_Click(sender As Object, e As EventArgs) Handles MSIHilfe.Click
        ' Sets only the help form's location, using the saved main-window coordinates.
        FHelp.Location = New Point(posix, posiy)
    End Sub

    Private Sub MenuStrip1_MouseEnter(sender As Object, e As EventArgs) Handles MenuStrip1.MouseEnter
        MenuStrip1.Focus()
    End Sub

    ''' <summary>
    ''' Reads up to 13 lines in a fixed order that must match `WriteFile`. An empty line keeps the
    ''' current value. Past the end of the file `ReadLine` returns `Nothing`, which VB compares
    ''' equal to "", so a short file leaves the remaining settings unchanged.
    ''' </summary>
    Private Sub ReadFile()
        Dim a As String

        reader = File.OpenText(Clients.DataFile)
        If reader.Peek() >= 0 Then
            a = reader.ReadLine()
            If a <> "" Then posix = CInt(a)
            a = reader.ReadLine()
            If a <> "" Then posiy = CInt(a)
            a = reader.ReadLine()
            If a <> "" Then formState = CInt(a)
            a = reader.ReadLine()
            If a <> "" Then AutomVerbindungToolStripMenuItem.Checked = CBool(a)
            a = reader.ReadLine()
            If a <> "" Then zordern = CBool(a)
            a = reader.ReadLine()
            If a <> "" Then zordern2 = CBool(a)
            a = reader.ReadLine()
            If a <> "" Then Me.Height = CInt(a)
            a = reader.ReadLine()
            If a <> "" Then Me.Width = CInt(a)
            a = reader.ReadLine()
            ' `Val` always parses with "." as the decimal separator, so "0.85" reads as 0.85
            ' whatever the culture.
            If a <> "" Then f_transparenz = Val(a)
            a = reader.ReadLine()
            If a <> "" Then autoscrollx = CInt(a)
            a = reader.ReadLine()
            If a <> "" Then autoscrolly = CInt(a)
            a = reader.ReadLine()
            If a <> "" Then EnglischToolStripMenuItem.Checked = CBool(a)
            a = reader.ReadLine()
            If a <> "" Then DeutschToolStripMenuItem.Checked = CBool(a)
        End If
        reader.Close()
    End Sub

    Private Sub WriteFile()
        ' Only positive coordinates are stored, and only while formState is Normal. Otherwise the
        ' previously stored position is kept.
        If Me.Location.X > 0 And formState = FormWindowState.Normal Then posix = Me.Location.X
        If Me.Location.Y > 0 And formState = FormWindowState.Normal Then posiy = Me.Location.Y
        ' `formState` is updated only after the position checks, so those checks use the state
        ' from the last read or save, not the current one.
        formState = Me.WindowState

        ' Overwrites the whole file. Adding a setting means adding a line here and a matching read
        ' at the same position in `ReadFile`.
        writer = File.CreateText(Clients.DataFile)
        writer.WriteLine(posix)
        writer.WriteLine(posiy)
        writer.WriteLine(formState)
        writer.WriteLine(AutomVerbindungToolStripMenuItem.Checked)
        writer.WriteLine(zordern)
        writer.WriteLine(zordern2)
        writer.WriteLine(Me.Height)
        writer.WriteLine(Me.Width)
        writer.WriteLine(Me.Opacity)
        writer.WriteLine(Me.AutoScrollPosition.X)
        writer.WriteLine(Me.AutoScrollPosition.Y)
        writer.WriteLine(EnglischToolStripMenuItem.Checked)
        writer.WriteLine(DeutschToolStripMenuItem.Checked)
        writer.Flush()
        writer.Close()
    End Sub

    Private Sub EventEvaluate(ByVal EText As String)
        Dim tempstr() As String
        Dim tempkam As String
        Dim ik As Integer
        ' Fields are separated by ";". The first field chooses the case, and cases 150 and 151
        ' also read the fields at index 1 and 2.
        tempstr = EText.Split(";")
        Select Case tempstr(0)
            Case "20"
                Application.Restart()
            Case "21"
            Case "40"
                ' Selects the first camera entry whose text equals field 1. Text that no entry
                ' matches leaves the selection as it is.
                If kameraauswahl.Items.Count > 0 Then
                    For ik = 0 To kameraauswahl.Items.Count - 1
                        tempkam = kameraauswahl.Items(ik)
                        If tempkam = tempstr(1) Then kameraauswahl.Text = kameraauswahl.Items(ik)
                    Next
                End If
            Case "100"
            Case "150"
                fahrstrecker_einlesen(tempstr(2))
                weichen_auf_durchfahrt_setzen(tempstr(2))
                weichen_strecken_stellen(tempstr(1), tempstr(2))
                ' A `weiche_umst_joypad` value of 1 or 2 is used once, for the first 150 event
                ' whose field 1 equals the selected `LokAuswahl` text. It sends position 0 or 1
                ' for that name and is then cleared.
                If weiche_umst_joypad = 1 Or weiche_umst_joypad = 2 Then
                    If tempstr(1) = LokAuswahl.Text Then
                        If weiche_umst_joypad = 1 Then Send_Command("305;" + tempstr(2) + ";0")
                        If weiche_umst_joypad = 2 Then Send_Command("305;" + tempstr(2) + ";1")
                        weiche_umst_joypad = 0

                    End If
                End If
            Case "151"
                weichen_zustand_zurücksetzen(tempstr(2))
        End Select
    End Sub

    Private Sub fahrstrecker_einlesen(ByVal gleisname As String)
        If CheckBox3.Checked Then
            Send_Command("131;1;" & gleisname)
        End If
    End Sub

    ''' <summary>
    ''' Finds the slot of `lok` in `gestartete_streckenlok`, records the name when recording is on,
    ''' and then sends the stored position when `w_name` is the slot's expected next entry. For
    ''' example, with `weichen1(i)` = {"W1","W2",""}, an event for "W2" sets the cursor to 1, sends
    ''' `stellung1(i,1)` and moves the cursor to 2. A later event for "W9" is not found, so the
    ''' cursor stays at 2; that entry is empty, so the cursor goes back to 0.
    ''' </summary>
    Private Sub weichen_strecken_stellen(ByVal lok As String, ByVal w_name As String)
        Dim i, ii, i2, i8 As Integer
        Dim w_anfang As String = ""
        i = 0
        ' A lok name that is in no slot ends the search once i passes 50, and the `i < 50` check
        ' then skips all further work.
        Do Until gestartete_streckenlok(i) = lok
            i = i + 1
            If i > 50 Then Exit Do
        Loop
        If i < 50 Then
            If fahrspureinlesem Then
                Alle_schienen1(i, fahrnummmer) = w_name
                ' The first recorded entry resets the time and starts `stopuhr`. Later entries
                ' store whatever `stopuhr_zeit` holds when they arrive.
                If fahrnummmer = 0 Then
                    stopuhr_zeit = 0
                    stopuhr.Start()
                    Alle_schienen_zeit(i, fahrnummmer) = stopuhr_zeit
                Else
                    Alle_schienen_zeit(i, fahrnummmer) = stopuhr_zeit
                End If
                fahrnummmer = fahrnummmer + 1

            End If

            ii = 0
            ' If `w_name` is not in the row, the cursor keeps its earlier value, so the checks
            ' below test the previously expected entry.
            Do While weichen1(i, ii) <> ""
                If weichen1(i, ii) = w_name Then
                    weichen_next(i) = ii
                    Exit Do
                End If
                ii = ii + 1
            Loop
            If weichen1(i, weichen_next(i)) = "" Then
                weichen_next(i) = 0
                Exit Sub
            End If
            If weichen1(i, weichen_next(i)) = w_name Then
                Send_Command("305;" + w_name + ";" + stellung1(i, weichen_next(i)))
                Label13.Text = w_name & ";" & stellung1(i, weichen_next(i))
                ' Highlights the row named `w_name` in ListView3 only if ListView3's first row
                ' equals the text before the first comma of sub-item 3 of the selected ListView2
                ' row. The row before it is deselected, and for row 0 that wraps round to the last
                ' row.
                For i2 = 0 To ListView3.Items.Count - 1
                    i8 = InStr(ListView2.Items.Item(ausgewählte_strecke).SubItems(3).Text, ",")
                    If i8 > 0 Then w_anfang = ListView2.Items.Item(ausgewählte_strecke).SubItems(3).Text.Substring(0, i8 - 1)
                    If ListView3.Items.Item(0).Text = w_anfang Then
                        If w_name = ListView3.Items.Item(i2).Text Then
                            ListView3.Items.Item(i2).Selected = True
                            ListView3.Select()
                            If i2 > 0 Then ListView3.Items(i2 - 1).Selected = False
                            If i2 = 0 Then ListView3.Items(ListView3.Items.Count - 1).Selected = False
                            ListView3.Update()
                            ListView3.Show()
                            Exit For
                        End If
                    End If
                Next

            End If
            weichen_next(i) = weichen_next(i) + 1
        End If
    End Sub

    Private Sub weichen_auf_durchfahrt_setzen(ByVal w_name As String)
    End Sub

    ''' <summary>
    ''' Sends the value held in sub-item 3 of the first ListView1 row whose text is `w_name`. An
    ''' unknown name sends nothing.
    ''' </summary>
    Private Sub weichen_zustand_zurücksetzen(ByVal w_name As String)
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            If w_name = ListView1.Items.Item(i).Text Then
                Send_Command("305;" + w_name + ";" + ListView1.Items.Item(i).SubItems(3).Text)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the new state into sub-item 1 of each matching row. Sub-item 3 also gets it for the
    ''' first matching row marked with `LG("Ja")`, and the loop stops there.
    ''' </summary>
    Private Sub weichen_zustand_erneuern(ByVal w_name As String, ByVal w_zustand As String)
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            If w_name = ListView1.Items.Item(i).Text Then
                ListView1.Items.Item(i).SubItems(1).Text = w_zustand
                If ListView1.Items.Item(i).SubItems(4).Text = LG("Ja") Then    ' ist Richtungsweisende Weiche = ja?
                    ListView1.Items.Item(i).SubItems(3).Text = w_zustand
                    Exit For
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Exact, case-sensitive comparison with each row's main text; `init` uses it to skip names
    ''' already in the list.
    ''' </summary>
    Private Function suche_eintrag(ByVal s As String) As Boolean
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items.Item(i).Text = s Then
                Return True
            End If
        Next
        Return False
    End Function
    Private Sub init()
        Dim i, i3 As Integer
        Dim i2 As String
        Dim s As String
        ListView1.Items.Clear()
        ' Only the last parameter of the reply to "21" is kept in `anlagenr`, and it makes the
        ' list file name specific to the layout.
        If Clients.Send_Command("21") = True Then
            For Each s In Clients.C_Parameter
                anlagenr = s
            Next
        End If
        listviewdatei = Clients.DataFile & anlagenr & ".weichen"
        lvw_ReadData(ListView1, listviewdatei, False)
        ' Column 2 is stored in whichever language was active when the file was saved, so it is
        ' turned into the current language after loading.
        If DeutschToolStripMenuItem.Checked Then
            For i = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(i).SubItems(2).Text = "No" Then
                    ListView1.Items.Item(i).SubItems(2).Text = "Nein"
                End If
                If ListView1.Items.Item(i).SubItems(2).Text = "New" Then
                    ListView1.Items.Item(i).SubItems(2).Text = "Neu"
                End If
                If ListView1.Items.Item(i).SubItems(2).Text = "Old" Then
                    ListView1.Items.Item(i).SubItems(2).Text = "Alt"
                End If
                If ListView1.Items.Item(i).SubItems(2).Text = "Yes" Then
                    ListView1.Items.Item(i).SubItems(2).Text = "Ja"
                End If
            Next
        Else
            For i = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(i).SubItems(2).Text = "Nein" Then
                    ListView1.Items.Item(i).SubItems(2).Text = "No"
                End If
                If ListView1.Items.Item(i).SubItems(2).Text = "Neu" Then
                    ListView1.Items.Item(i).SubItems(2).Text = "New"
                End If
                If ListView1.Items.Item(i).SubItems(2).Text = "Alt" Then
                    ListView1.Items.Item(i).SubItems(2).Text = "Old"
                End If
                If ListView1.Items.Item(i).SubItems(2).Text = "Ja" Then
                    ListView1.Items.Item(i).SubItems(2).Text = "Yes"
                End If
            Next
        End If

        ' `i3` ends up equal to the row count, which is the index of the next row to be added. It
        ' is incremented only when a row is actually added, so `Items.Item(i3)` always refers to
        ' the new row.
        i3 = ListView1.Items.Count - 1
        i3 = i3 + 1
        If i3 < 0 Then i3 = 0
        ' The replies to 300;4, 300;5 and 300;6 are read in the same way: a parameter "1" ends the
        ' names. A name returned twice is added only once, because `suche_eintrag` also sees rows
        ' added earlier.
        If Clients.Send_Command("300;4") = True Then
            For Each s In Clients.C_Parameter
                If s = "1" Then Exit For
                If Not suche_eintrag(s) Then
                    ListView1.Items.Add(s)
                    ListView1.Items.Item(i3).SubItems.Add(" ")
                    ListView1.Items.Item(i3).SubItems.Add(LG("Neu"))

                    i3 = i3 + 1
                End If
            Next
        End If
        If Clients.Send_Command("300;5") = True Then
            For Each s In Clients.C_Parameter
                If s = "1" Then Exit For
                If Not suche_eintrag(s) Then
                    ListView1.Items.Add(s)
                    ListView1.Items.Item(i3).SubItems.Add(" ")
                    ListView1.Items.Item(i3).SubItems.Add(LG("Neu"))

                    i3 = i3 + 1
                End If
            Next
        End If

        If Clients.Send_Command("300;6") = True Then
            For Each s In Clients.C_Parameter
                If s = "1" Then Exit For
                If Not suche_eintrag(s) Then
                    ListView1.Items.Add(s)
                    ListView1.Items.Item(i3).SubItems.Add(" ")
                    ListView1.Items.Item(i3).SubItems.Add(LG("Neu"))

                    i3 = i3 + 1
                End If
            Next
        End If

        ' Every row, whether loaded or newly added, is queried with 304. A first parameter longer
        ' than one character marks the row "Alt". Otherwise the value goes into sub-item 1 and
        ' seven blank sub-items are appended.
        For i3 = 0 To ListView1.Items.Count - 1
            i2 = ListView1.Items.Item(i3).Text
            Clients.Send_Command("304;" & i2)
            If Len(Clients.C_Parameter(0)) > 1 Then
                ListView1.Items.Item(i3).SubItems(2).Text = LG("Alt")
            Else
                ListView1.Items.Item(i3).SubItems(1).Text = Clients.C_Parameter(0)
                ListView1.Items.Item(i3).SubItems.Add(" ")
                ListView1.Items.Item(i3).SubItems.Add(" ")
                ListView1.Items.Item(i3).SubItems.Add(" ")
                ListView1.Items.Item(i3).SubItems.Add(" ")
                ListView1.Items.Item(i3).SubItems.Add(" ")
                ListView1.Items.Item(i3).SubItems.Add(" ")
                ListView1.Items.Item(i3).SubItems.Add(" ")
            End If
        Next

        ListView1.Update()
        ListView1.Show()
    End Sub

    Private Sub init2()
        Dim i5, i3 As Integer
        Dim f As Color
        Dim s As String
        ListView2.Items.Clear()
        If Clients.Send_Command("21") = True Then
            For Each s In Clients.C_Parameter
                anlagenr = s
            Next
        End If
        ' Follows the same pattern as `init`, with its own `.strecken` file for ListView2.
        listviewdatei2 = Clients.DataFile & anlagenr & ".strecken"
        lvw_ReadData(ListView2, listviewdatei2, False)
        If DeutschToolStripMenuItem.Checked Then
            For i3 = 0 To ListView2.Items.Count - 1
                If ListView2.Items.Item(i3).SubItems(2).Text = "TS" Then
                    ListView2.Items.Item(i3).SubItems(2).Text = "MBS"
                End If
                If ListView2.Items.Item(i3).SubItems(4).Text = "No" Then
                    ListView2.Items.Item(i3).SubItems(4).Text = "Nein"
                End If
                If ListView2.Items.Item(i3).SubItems(4).Text = "Yes" Then
                    ListView2.Items.Item(i3).SubItems(4).Text = "Ja"
                End If
            Next
        Else
            For i3 = 0 To ListView2.Items.Count - 1
                If ListView2.Items.Item(i3).SubItems(4).Text = "Nein" Then
                    ListView2.Items.Item(i3).SubItems(4).Text = "No"
                End If
                If ListView2.Items.Item(i3).SubItems(2).Text = "MBS" Then
                    ListView2.Items.Item(i3).SubItems(2).Text = "TS"
                End If
                If ListView2.Items.Item(i3).SubItems(4).Text = "Ja" Then
                    ListView2.Items.Item(i3).SubItems(4).Text = "Yes"
                End If
            Next
        End If

        ' Sub-item 5 holds a Win32 color integer, or " " for none. For example, 255 becomes red
        ' through `ColorTranslator.FromWin32` and colors the row's main text.
        For i3 = 0 To ListView2.Items.Count - 1
            If ListView2.Items.Item(i3).SubItems(5).Text <> " " Then
                i5 = ListView2.Items.Item(i3).SubItems(5).Text
                f = System.Drawing.ColorTranslator.FromWin32(i5)
                ListView2.Items.Item(i3).SubItems(0).ForeColor = f
            End If
        Next

        ' Both arrays are refilled row by row from ListView2, so their row indices stay aligned
        ' with the list rows.
        setze_alle_schienen_liste()
        setze_alle_schienen_zeit_liste()
        ListView2.Update()
        ListView2.Show()


    End Sub

    ''' <summary>
    ''' Splits sub-item 7 at its commas into integers in row i1 of `Alle_schienen_zeit`. Only text
    ''' that ends in a comma is read: "10,25," gives 10 and 25, while the 30 in "10,25,30" is never
    ''' read. `CInt` fails on a part that is not numeric.
    ''' </summary>
    Private Sub setze_alle_schienen_zeit_liste()
        If ListView2.Items.Count > 0 Then

            Dim teilstr As String
            Dim pos2, pos3, pos4 As Integer
            Dim i1, i2 As Integer
            Dim s1 As String

            For i1 = 0 To ListView2.Items.Count - 1

                s1 = ListView2.Items.Item(i1).SubItems(7).Text

                pos3 = InStr(s1, ",")

                pos2 = 0
                pos4 = pos3 - 1
                i2 = 0
                ' `InStr` positions are 1-based and `Substring` indices are 0-based. A comma at
                ' position p therefore makes p the index of the next part's first character, and
                ' the length is the gap to the next comma minus one.
                Do While pos3 > 0
                    teilstr = s1.Substring(pos2, pos4)
                    Alle_schienen_zeit(i1, i2) = CInt(teilstr)

                    i2 = i2 + 1
                    pos2 = pos3
                    pos3 = InStr(pos3 + 1, s1, ",")
                    If pos3 = 0 Then
                        pos4 = -1
                    Else
                        pos4 = pos3 - pos2 - 1
                    End If

                Loop
            Next i1

        End If
    End Sub

    ''' <summary>
    ''' Applies the same comma parsing to sub-item 6 and stores the parts as strings in
    ''' `Alle_schienen1`. For example, "A,B," gives "A" at column 0 and "B" at column 1. Columns
    ''' that a longer earlier list filled are not cleared.
    ''' </summary>
    Private Sub setze_alle_schienen_liste()
        If ListView2.Items.Count > 0 Then

            Dim teilstr As String
            Dim pos2, pos3, pos4 As Integer
            Dim i1, i2 As Integer
            Dim s1 As String

            For i1 = 0 To ListView2.Items.Count - 1

                s1 = ListView2.Items.Item(i1).SubItems(6).Text

                pos3 = InStr(s1, ",")

                pos2 = 0
                pos4 = pos3 - 1
                i2 = 0
                Do While pos3 > 0
                    teilstr = s1.Substring(pos2, pos4)
                    Alle_schienen1(i1, i2) = teilstr

                    i2 = i2 + 1
                    pos2 = pos3
                    pos3 = InStr(pos3 + 1, s1, ",")
                    If pos3 = 0 Then
                        pos4 = -1
                    Else
                        pos4 = pos3 - pos2 - 1
                    End If
                Loop
            Next i1

        End If
    End Sub

End Class
