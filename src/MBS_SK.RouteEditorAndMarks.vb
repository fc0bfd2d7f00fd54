' Event handlers on the form drive a program running on the same machine over ports 31285 and
' 31286. They send numbered text commands through Send_Command and read each reply from
' C_Parameter. Switches are picked from ListView1 into an ordered list in ListView3, each with a
' one-character target state. wlsetzen copies that list into weichen1, stellung1 and column 3 of
' the current route's row in ListView2. Track names per route are kept in Alle_schienen1 and
' parsed from, or written back to, columns 6 and 7 of that row. ausgewählte_strecke picks both the
' ListView2 row and the first index of every per-route array, so it must be a valid row before
' those handlers run.
Imports System.Math
Imports System.Runtime.InteropServices

Partial Public Class MBS_SK

    ''' <summary>
    ''' Asks for a target state for the switch at ausgewählte_weiche, offering its column 1 text as
    ''' the default, and adds the switch to ListView3. Only a single character is accepted; an empty
    ''' or longer answer, or Cancel, adds nothing. With no row selected, or with the first row
    ''' selected, the entry is appended at the end. Otherwise, after a Yes, it goes directly below
    ''' the selected row, e.g. with row 2 selected it becomes row 3.
    ''' </summary>
    Private Sub Hinzufügen_Click(sender As Object, e As EventArgs) Handles Hinzufügen.Click
        Dim bez As String
        Dim st As String
        Dim ant As Integer
        Dim item_pos As Integer = 0
        Dim zae As Integer = 0
        bez = ListView1.Items(ausgewählte_weiche).Text
        ' The count is taken before Add, so the new item's index equals zae, and the state
        ' sub-item is attached to it through that index.
        zae = ListView3.Items.Count
        If zae = -1 Then
            zae = 0
        End If
        If Not bez = "" Then
            ' TopMost is lifted while the input box is open so the form does not cover it, then
            ' set back.
            If TopMost Then
                TopMost = False
                st = InputBox(LG("Weichen_schaltzustand von ") + bez + LG(" soll? "), bez + LG(" Schaltzustand soll "), ListView1.Items(ausgewählte_weiche).SubItems(1).Text)
                TopMost = True
            Else
                st = InputBox(LG("Weichen_schaltzustand von ") + bez + LG(" soll? "), bez + LG(" Schaltzustand soll "), ListView1.Items(ausgewählte_weiche).SubItems(1).Text)
            End If
            If Len(st) < 2 And (st <> "") Then
                If ListView3.SelectedIndices.Count <> 0 Then item_pos = ListView3.SelectedItems(0).Index
                If item_pos = 0 Then
                    ListView3.Items.Add(bez)
                    ListView3.Items.Item(zae).SubItems.Add(st)
                Else
                    ant = msgbox1(LG("Weiche ") + bez + " " + st + LG(" nach ") + ListView3.Items.Item(item_pos).Text + LG(" einfügen?"), vbYesNo, LG("Weiche hinzufügen"))
                    ' Only Yes inserts; any other answer leaves the list unchanged.
                    If ant = vbYes Then
                        ListView3.Items.Insert(item_pos + 1, bez)
                        ListView3.Items.Item(item_pos + 1).SubItems.Add(st)
                    End If
                End If
            End If
        End If
        ListView3.Update()
        ListView3.Show()
    End Sub

    ''' <summary>
    ''' Stores the selected row index for Hinzufügen_Click and Button9_Click, then sends command 131
    ''' with flag 0 and the switch name.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedIndices.Count <> 0 Then
            ausgewählte_weiche = ListView1.SelectedItems(0).Index
            Send_Command("131;0;" + ListView1.Items(ausgewählte_weiche).Text)
        End If
    End Sub

    ''' <summary>
    ''' Removes only the first selected entry from ListView3; with nothing selected the click does
    ''' nothing.
    ''' </summary>
    Private Sub wl_löschen_Click(sender As Object, e As EventArgs) Handles wl_löschen.Click
        Dim anz As Integer
        anz = ListView3.SelectedIndices.Count
        If anz > 0 Then
            ListView3.SelectedItems(0).Remove()
        End If
    End Sub

    ''' <summary>
    ''' Edits the state of the selected ListView3 entry, with its current state as the default. The
    ''' same rule as when adding applies: the text changes only if the answer has exactly one
    ''' character.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim sel_index As Integer
        Dim sel_art As Integer
        Dim bez As String
        Dim st As String
        sel_art = ListView3.SelectedIndices.Count
        If sel_art > 0 Then
            sel_index = ListView3.SelectedItems(0).Index
            bez = ListView3.Items(sel_index).SubItems(0).Text
            If Not bez = "" Then
                If TopMost Then
                    TopMost = False
                    st = InputBox(LG("Weichen_schaltzustand von ") + bez + LG(" soll? "), bez + LG(" ändern"), ListView3.Items(sel_index).SubItems(1).Text)
                    TopMost = True
                Else
                    st = InputBox(LG("Weichen_schaltzustand von ") + bez + LG(" soll? "), bez + LG(" ändern"), ListView3.Items(sel_index).SubItems(1).Text)
                End If
                If Len(st) < 2 And (st <> "") Then
                    ListView3.Items(sel_index).SubItems(1).Text = st
                End If
            End If
        End If
        ListView3.Update()
        ListView3.Show()
    End Sub


    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ListView3.Items.Clear()
    End Sub

    ''' <summary>
    ''' Writes ListView3 in order into weichen1 and stellung1 for the current route, at positions 0
    ''' up to count minus 1. It also rebuilds column 3 as comma-separated name/state pairs with no
    ''' trailing comma. For example, rows W1 "1" and W2 "0" give "W1,1,W2,0". When ListView2 has no
    ''' rows, nothing is written.
    ''' </summary>
    Private Sub wlsetzen_Click(sender As Object, e As EventArgs) Handles wlsetzen.Click
        If ListView2.Items.Count > 0 Then
            ' Column 3 is emptied first, so the loop below rebuilds it rather than appending to
            ' the old text.
            ListView2.Items(ausgewählte_strecke).SubItems(3).Text = ""
        Else
            Exit Sub
        End If
        Dim wl_nn As String
        Dim s_ll As String
        For i = 0 To ListView3.Items.Count - 1
            wl_nn = ListView3.Items(i).Text
            s_ll = ListView3.Items(i).SubItems(1).Text
            weichen1(ausgewählte_strecke, i) = wl_nn
            stellung1(ausgewählte_strecke, i) = s_ll
            ' The first pair is written without a leading comma, and every later pair is prefixed
            ' with one.
            If ListView2.Items(ausgewählte_strecke).SubItems(3).Text = "" Then
                ListView2.Items(ausgewählte_strecke).SubItems(3).Text = ListView2.Items(ausgewählte_strecke).SubItems(3).Text + wl_nn + "," + s_ll
            Else
                ListView2.Items(ausgewählte_strecke).SubItems(3).Text = ListView2.Items(ausgewählte_strecke).SubItems(3).Text + "," + wl_nn + "," + s_ll
            End If
        Next

    End Sub
    Public Property LayoutKind As Object

    ''' <summary>
    ''' Each click flips weichbearbeit and switches the form width between 1325 and 1032.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If weichbearbeit = True Then
            Me.Width = 1325
            weichbearbeit = False
        Else
            Me.Width = 1032
            weichbearbeit = True
        End If
    End Sub

    ''' <summary>
    ''' Blocks until Connect succeeds. Timers 2, 3 and 5 are stopped first so their ticks cannot
    ''' call back into this loop while a message box is open.
    ''' </summary>
    Public Sub warte_connect()
        Timer2.Stop()
        Timer3.Stop()
        Timer5.Stop()
        Dim ant As Integer = 0
        While Connect("127.0.0.1", 31285, 31286) = False
            ant = msgbox1(CE_Error.Message + vbCrLf + vbCrLf + LG("Modellbahnstudio muss gestartet sein.") + vbCrLf + LG("Nein beendet PlugIn.") + vbCrLf + LG("Modellbahnstudio gestartet?"), vbYesNo, LG("Verbindungsfehler"))
            ' Any answer other than No retries. No ends the whole process through End.
            If ant = vbNo Then End
        End While
        ' Once connected, Timer2 (the joystick) restarts only if CheckBox1 is ticked, while Timers
        ' 3 and 5 always restart.
        joypad_aktive = CheckBox1.Checked
        If joypad_aktive Then
            Timer2.Start()
        Else
            Timer2.Stop()
        End If
        Timer3.Start()
        Timer5.Start()
    End Sub
    ''' <summary>
    ''' Each tick reconnects if needed, then reads joystick 0 and sends its X axis as the speed of
    ''' the locomotive named in LokAuswahl.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If Connect("127.0.0.1", 31285, 31286) = False Then
            warte_connect()
            Exit Sub
        End If
        Dim fahr_s As String
        Dim fahrstufe As Double
        joyGetPos(0, joypos1)
        Label11.Text = "Left Right = " + CStr(joypos1.dwXpos) + "    Forward Back = " + CStr(joypos1.dwYpos) + "     Collective = " + CStr(joypos1.dwZpos)
        fahr_s = LokAuswahl.Text
        ' Maps raw X to a speed, with 31487 as the zero point. X = 0 gives about -750, and X =
        ' 65535 gives (65535-31487)/41.982666, about 811.
        fahrstufe = (joypos1.dwXpos - 31487) / 41.982666
        ' Y near one end (below 2000) sets weiche_umst_joypad to 1 and near the other (above
        ' 60000) sets it to 2. Values between leave it unchanged.
        If joypos1.dwYpos < 2000 Then
            weiche_umst_joypad = 1
        Else
            If joypos1.dwYpos > 60000 Then weiche_umst_joypad = 2
        End If
        Dim p_anlage_on As Boolean
        p_anlage_on = False
        ' Command 50 is queried and the last value it returns is kept. If the query fails or
        ' returns False, command 51 with True is sent before the speed.
        If Send_Command("50") Then
            For Each Data As Boolean In C_Parameter
                p_anlage_on = Data
            Next
        End If
        If p_anlage_on = False Then
            Send_Command("51;True")
        End If
        Send_Command("371;" + fahr_s + ";1;" + CStr(fahrstufe))
        ' The label divides mm/s by 3.2 for km/h, and also by 1.609344 for mph. For example, 320
        ' mm/s shows 100 km/h or 62 mph. Int floors, so negative speeds round downward.
        If DeutschToolStripMenuItem.Checked Then
            Label12.Text = CStr(CInt(fahrstufe)) + " mm/s " + CStr(Int(fahrstufe / 3.2)) + " km/h"
        Else
            Label12.Text = CStr(CInt(fahrstufe)) + " mm/s " + CStr(Int(fahrstufe / 3.2 / 1.609344)) + " mph"
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        joypad_aktive = CheckBox1.Checked
        If joypad_aktive Then
            Timer2.Start()
        Else
            Timer2.Stop()
        End If
    End Sub

    ''' <summary>
    ''' KeyPreview lets the form's KeyDown handler receive keys before the focused control does, so
    ''' unticking CheckBox2 turns keyboard driving off.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        tastatur_aktive = CheckBox2.Checked
        If tastatur_aktive Then
            Me.KeyPreview = True
        Else
            Me.KeyPreview = False
        End If
    End Sub

    ''' <summary>
    ''' Left and Right change tastaturlok_tempo by 20 per press, and Up and Down set
    ''' weiche_umst_joypad to 1 or 2. Any key, not only these four, leads to the power check and a
    ''' speed command with the current tempo.
    ''' </summary>
    Private Sub MBS_SK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim fahr_s As String
        If e.KeyCode = Keys.Left Then                ' Hier wird der Keycode (Linke Pfeiltaste) abgefragt
            tastaturlok_tempo = tastaturlok_tempo - 20
        End If

        If e.KeyCode = Keys.Right Then                ' Hier wird der Keycode (Rechts Pfeiltaste) abgefragt
            tastaturlok_tempo = tastaturlok_tempo + 20
        End If
        fahr_s = LokAuswahl.Text
        If e.KeyCode = Keys.Up Then ' Hier wird der Keycode (Hoch Pfeiltaste) abgefragt
            weiche_umst_joypad = 1

        Else
            If e.KeyCode = Keys.Down Then
                weiche_umst_joypad = 2
            End If
        End If
        Dim p_anlage_on As Boolean
        p_anlage_on = False
        If Send_Command("50") Then
            For Each Data As Boolean In C_Parameter
                p_anlage_on = Data
            Next
        End If
        If p_anlage_on = False Then
            Send_Command("51;True")
        End If
        Send_Command("371;" + fahr_s + ";1;" + CStr(tastaturlok_tempo))
        If DeutschToolStripMenuItem.Checked Then
            Label12.Text = CStr(CInt(tastaturlok_tempo)) + " mm/s " + CStr(Int(tastaturlok_tempo / 3.2)) + " km/h"
        Else
            Label12.Text = CStr(CInt(tastaturlok_tempo)) + " mm/s " + CStr(Int(tastaturlok_tempo / 3.2 / 1.609344)) + " mph"
        End If
    End Sub

    Private Sub InfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InfoToolStripMenuItem.Click
        info.Label7.Text = text_Author
        info.LinkLabel2.Text = text_Author
        info.Label8.Text = text_Version
        info.Label9.Text = Text_plugin_name
        info.LinkLabel1.Text = "VELSADEX"
        info.Show()
    End Sub

    ''' <summary>
    ''' Sends command 305 with each ListView1 switch name and the text of its column 1.
    ''' </summary>
    Private Sub Alle_Weichen_ist_setzen_Click(sender As Object, e As EventArgs) Handles Alle_Weichen_ist_setzen.Click
        For i = 0 To ListView1.Items.Count - 1
            Send_Command("305;" + ListView1.Items(i).Text + ";" + ListView1.Items(i).SubItems(1).Text)
        Next
    End Sub

    ''' <summary>
    ''' Moves the single selected ListView3 entry up one place. With no selection or several
    ''' selected entries, nothing happens.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        With ListView3
            If .SelectedItems.Count <> 1 Then
                Exit Sub
            End If
            Dim lvi As ListViewItem = .SelectedItems(0)
            Dim index As Integer = lvi.Index

            ' Verschieben um eins nach oben ?
            If index > 0 Then
                ' The same ListViewItem object is removed and then inserted one place higher, so
                ' its sub-items move with it. It is reselected afterwards.
                .SelectedItems(0).Remove()
                .Items.Insert(index - 1, lvi)
                lvi.Selected = True
                lvi.EnsureVisible()
                lvi.Focused = True
            End If

        End With
    End Sub
    ''' <summary>
    ''' Mirror of Button8, moving down. The last entry cannot move.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        With ListView3
            If .SelectedItems.Count <> 1 Then
                Exit Sub
            End If
            Dim lvi As ListViewItem = .SelectedItems(0)
            Dim index As Integer = lvi.Index

            ' Verschieben um eins nach unten ?
            If index < .Items.Count - 1 Then
                .SelectedItems(0).Remove()
                .Items.Insert(index + 1, lvi)
                lvi.Selected = True
                lvi.EnsureVisible()
                lvi.Focused = True
            End If
        End With
    End Sub

    Private Sub ListView3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView3.SelectedIndexChanged
        If ListView3.SelectedIndices.Count <> 0 Then
            Send_Command("131;0;" + ListView3.Items(ListView3.SelectedItems(0).Index).Text)
        End If
    End Sub
    ''' <summary>
    ''' Sends command 130 and returns the last returned name that also appears in ListView1, or an
    ''' empty string when none matches or the command fails.
    ''' </summary>
    Private Function einlesen_selekt_weiche() As String
        Dim index As Integer = 0
        einlesen_selekt_weiche = ""
        If Send_Command("130") Then
            For Each s As String In C_Parameter
                ' s ist ein String
                For index = 0 To ListView1.Items.Count - 1
                    If s = ListView1.Items(index).Text Then
                        einlesen_selekt_weiche = s
                    End If
                Next

            Next
        End If

    End Function
    ''' <summary>
    ''' Polls command 130 and uses only its first returned value, since the outer loop always exits
    ''' after one pass. If that value names a switch, the matching ListView1 row is selected, which
    ''' also runs ListView1_SelectedIndexChanged and updates ausgewählte_weiche. If it names a
    ''' locomotive in LokAuswahl, that locomotive becomes the current one.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        'Einlesen aktuel Elemente
        Dim index As Integer
        If Connect("127.0.0.1", 31285, 31286) = False Then
            warte_connect()
            Exit Sub
        End If

        index = 0
        If Send_Command("130") Then
            For Each s As String In C_Parameter
                ' s ist ein String
                For index = 0 To ListView1.Items.Count - 1
                    If s = ListView1.Items(index).Text Then
                        ListView1.Items(index).Selected = True
                        ListView1.Select()
                        Button9.Text = s
                        Exit For
                    End If
                Next
                For index = 0 To LokAuswahl.Items.Count - 1
                    If s = CStr(LokAuswahl.Items(index)) Then
                        LokAuswahl.Text = LokAuswahl.Items(index)
                        Exit For
                    End If
                Next

                Exit For
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same flow as Hinzufügen_Click, but the name comes from Button9, which Timer3 fills. The
    ''' default state is still read from ListView1 at ausgewählte_weiche, which matches the name
    ''' when Timer3 selected that row.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim bez As String
        Dim st As String
        Dim ant As Integer
        Dim item_pos As Integer = 0
        Dim zae As Integer = 0

        bez = Button9.Text
        zae = ListView3.Items.Count
        If zae = -1 Then
            zae = 0
        End If
        If Not bez = "" Then
            If TopMost Then
                TopMost = False
                st = InputBox(LG("Weichen_schaltzustand von ") + bez + LG(" soll? "), bez + LG(" Schaltzustand soll "), ListView1.Items(ausgewählte_weiche).SubItems(1).Text)
                TopMost = True
            Else
                st = InputBox(LG("Weichen_schaltzustand von ") + bez + LG(" soll? "), bez + LG(" Schaltzustand soll "), ListView1.Items(ausgewählte_weiche).SubItems(1).Text)
            End If
            If Len(st) < 2 And (st <> "") Then
                If ListView3.SelectedIndices.Count <> 0 Then item_pos = ListView3.SelectedItems(0).Index
                If item_pos = 0 Then
                    ListView3.Items.Add(bez)
                    ListView3.Items.Item(zae).SubItems.Add(st)
                Else
                    ant = msgbox1(LG("Weiche ") + bez + " " + st + LG(" nach ") + ListView3.Items.Item(item_pos).Text + LG(" einfügen?"), vbYesNo, LG("Weiche hinzufügen"))
                    If ant = vbYes Then
                        ListView3.Items.Insert(item_pos + 1, bez)
                        ListView3.Items.Item(item_pos + 1).SubItems.Add(st)
                    End If
                End If
            End If
        End If
        ListView3.Update()
        ListView3.Show()
    End Sub

    ''' <summary>
    ''' Copies column 1 into column 3 for every ListView1 row.
    ''' </summary>
    Private Sub IstNachSoll_Click(sender As Object, e As EventArgs) Handles IstNachSoll.Click
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).SubItems(3).Text = ListView1.Items(i).SubItems(1).Text
        Next
        ListView1.Update()
        ListView1.Show()
    End Sub

    ''' <summary>
    ''' Sends command 131 with flag 1 for every ListView3 name, whether the box was just ticked or
    ''' unticked.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        For i = 0 To ListView3.Items.Count - 1
            Send_Command("131;1;" + ListView3.Items(i).Text)
        Next
    End Sub
    ''' <summary>
    ''' Lists all names with command 500 and sends command 136 for each one that starts with the
    ''' current route's prefix and is longer than it.
    ''' </summary>
    Private Sub fahrspur_nicht_zeigen()
        Dim w_string As String
        Dim w1_string As String
        Dim suchstring As String
        Dim such_len As Integer
        Dim str_e(1000) As String
        Dim index As Integer

        ' The trailing "#" keeps route 1 ("VELSADEX#") from also matching names of route 12
        ' ("VELSADEX2#").
        suchstring = "WMBS_SK" + CStr(ausgewählte_strecke) + "#"
        ' For route 1 the prefix is "WMBS_SK1#", so names of route 12, which begin "WMBS_SK12#",
        ' fail the comparison.
        such_len = suchstring.Length
        index = 0
        Send_Command("500")
        For Each t As String In C_Parameter
            w_string = t
            If w_string.Length > such_len Then
                w1_string = w_string.Substring(0, such_len)
                If w1_string = suchstring Then
                    str_e(index) = w_string
                    index = index + 1
                End If
            End If
        Next
        index = 0
        ' Unfilled array slots hold Nothing, which VB compares as equal to "", so the loop ends at
        ' the first slot the scan did not fill.
        While str_e(index) <> ""
            Send_Command("136;" + str_e(index))
            index = index + 1
        End While
    End Sub
    ''' <summary>
    ''' Splits column 6 of the current route's row into Alle_schienen1. Only entries followed by a
    ''' comma are read. For example, "a,b," gives "a" and "b", while "a,b" gives only "a". An empty
    ''' column or a column without commas stores nothing.
    ''' </summary>
    Private Sub setze_alle_schienen()
        Dim st_alle_schien As String
        Dim akt_sc1 As String
        Dim st_pos As Integer
        Dim az As Integer
        Dim akt_anz As Integer
        Dim lstr As Integer
        If Not (ListView2.Items.Count > 0) Then Exit Sub
        st_alle_schien = ListView2.Items(ausgewählte_strecke).SubItems(6).Text
        ' InStr is 1-based, so a comma at position p means the next entry starts at 0-based index
        ' p. That is why st_pos takes akt_anz directly.
        akt_anz = InStr(st_alle_schien, ",")
        az = 0
        lstr = akt_anz - 1
        st_pos = 0
        Do While akt_anz > 0
            akt_sc1 = st_alle_schien.Substring(st_pos, lstr)
            Alle_schienen1(ausgewählte_strecke, az) = akt_sc1
            az = az + 1
            st_pos = akt_anz
            ' The search restarts just after the last comma found.
            akt_anz = InStr(akt_anz + 1, st_alle_schien, ",")
            If akt_anz = 0 Then
                lstr = -1
            Else
                ' For "a,b,": the first comma is at 2, giving Substring(0,1) = "a". The next is at
                ' 4, giving length 4-2-1 = 1 and Substring(2,1) = "b".
                lstr = akt_anz - st_pos - 1
            End If

        Loop

    End Sub
    ''' <summary>
    ''' Shows the current route's tracks as labels. It parses column 6, sets up the label group and
    ''' its font colour, then places one label per track at that track's coordinates. Tracks whose
    ''' first value from command 303 is below 45 get no label.
    ''' </summary>
    Private Sub fahrspur_zeigen()
        Dim az As Integer
        Dim az1 As Integer
        Dim af1 As Integer
        Dim schalt_re As Double()
        Dim zwi_str As String
        Dim zwi_str1 As String
        Dim besc_farbe As Integer
        Dim besc_farbe1 As String
        ReDim schalt_re(3)
        If Not (ListView2.Items.Count > 0) Then Exit Sub
        setze_alle_schienen()
        Send_Command("134;{C1040AD7-0E8B-493F-B7C7-AEAA19A41855};Beschriftung")
        ' Column 5 must hold integer text, as written by Button11; other text makes CInt throw.
        besc_farbe = CInt(ListView2.Items(ausgewählte_strecke).SubItems(5).Text)
        ' The colour is stored as Win32 colour decimal text (see Button11). Hex gives its
        ' hexadecimal form, so pure red 255 becomes "FF".
        besc_farbe1 = Hex(besc_farbe)
        Send_Command("502;Beschriftung;" + CStr(ausgewählte_strecke) + ";Verdana;" + besc_farbe1 + ";1;2;0;")
        Send_Command("137;Beschriftung;WMBS_SK" + CStr(ausgewählte_strecke))
        Send_Command("107;WMBS_SK" + CStr(ausgewählte_strecke) + ";2.7")
        az = 0
        ' Walks the tracks until the first empty name. az indexes both Alle_schienen1 and
        ' Alle_schienen_zeit and also becomes part of the label name.
        While (Alle_schienen1(ausgewählte_strecke, az) <> "")
            az1 = 0
            af1 = 0
            'Abfrage auswählen und abschalten der Sperrstrecken
            Send_Command("303;" + Alle_schienen1(ausgewählte_strecke, az) + ";0;0")
            For Each a As Double In C_Parameter
                ' Only the first returned value is tested. When it is below 45, az is advanced
                ' here and the track is skipped without a label.
                If az1 = 0 And a < 45 Then
                    az = az + 1
                    af1 = 1
                End If
                az1 = az1 + 1
            Next
            If af1 = 0 Then
                Send_Command("102;" + Alle_schienen1(ausgewählte_strecke, az))

                az1 = 0
                ' The first values returned by command 102 fill schalt_re, which holds at most
                ' four.
                For Each a As Double In C_Parameter
                    schalt_re(az1) = a
                    az1 = az1 + 1
                Next
                If schalt_re(2) < -0.0002 Then
                    schalt_re(2) = 0
                End If
                ' The route number is added to the X value and, together with 10, to the Z value.
                ' Small negative Z values are treated as 0 first, so each route's labels sit at a
                ' different offset.
                zwi_str = CStr(schalt_re(2) + 10 + ausgewählte_strecke)
                zwi_str1 = CStr(schalt_re(0) + ausgewählte_strecke)

                ' Label names take the form WMBS_SK<route>#<index>T<time/10>. For example, route
                ' 2, track 5 with time 120 gives "WMBS_SK2#5T12".
                Send_Command("135;WMBS_SK" + CStr(ausgewählte_strecke) + ";WMBS_SK" + CStr(ausgewählte_strecke) + "#" + CStr(az) + "T" + CStr(Alle_schienen_zeit(ausgewählte_strecke, az) / 10))
                Send_Command("131;0;WMBS_SK" + CStr(ausgewählte_strecke) + "#" + CStr(az) + "T" + CStr(Alle_schienen_zeit(ausgewählte_strecke, az) / 10))
                Send_Command("103;WMBS_SK" + CStr(ausgewählte_strecke) + "#" + CStr(az) + "T" + CStr(Alle_schienen_zeit(ausgewählte_strecke, az) / 10) + ";" + zwi_str1 + ";" + CStr(schalt_re(1)) + ";" + zwi_str)
                az = az + 1
            End If
        End While

        Send_Command("136;WMBS_SK" + CStr(ausgewählte_strecke))
    End Sub
    ''' <summary>
    ''' After a Yes, clears the current route's track names up to the first empty one and sets
    ''' fahrspureinlesem and fahrnummmer for a new recording. The start button turns orange-red to
    ''' show this.
    ''' </summary>
    Private Sub Farhestrecke_einlesen()
        Dim ant As Integer
        If Not (ListView2.Items.Count > 0) Then
            msgbox1(LG("Keine Strecke gewählt"), vbOKOnly, LG("Mitteilung"))
            Exit Sub
        End If
        ant = msgbox1(LG("Soll für ") + ListView2.Items(ausgewählte_strecke).Text + LG(" Fahrstrecke gelöscht und neu eingelesen werden?"), vbYesNo, LG("Fahrstrecke neu Einlesen"))
        If ant = vbYes Then
            fahrspureinlesem = True
            fahrnummmer = 0
            Dim i As Integer = 0
            Do While Not (Alle_schienen1(ausgewählte_strecke, i) = "")
                Alle_schienen1(ausgewählte_strecke, i) = ""
                i = i + 1
            Loop
            Strte_Strecke.BackColor = Color.OrangeRed
        End If
    End Sub
    Private Sub Farhestrecke_einlesen_in_liste()
        Dim zw_string As String
        Dim zw_string1 As String
        Dim i As Integer
        i = 0
        If Not (ListView2.Items.Count > 0) Then Exit Sub
        ' Both columns are emptied first so the loop replaces their text instead of extending it.
        ListView2.Items(ausgewählte_strecke).SubItems(6).Text = ""
        ListView2.Items(ausgewählte_strecke).SubItems(7).Text = ""
        ' Columns 6 and 7 are built in step, so the nth track name and the nth time share the same
        ' position. Every entry is comma-terminated, as all readers of both columns expect.
        Do While Not (Alle_schienen1(ausgewählte_strecke, i) = "")
            zw_string = Alle_schienen1(ausgewählte_strecke, i)
            zw_string1 = Alle_schienen_zeit(ausgewählte_strecke, i)
            ListView2.Items(ausgewählte_strecke).SubItems(6).Text = ListView2.Items(ausgewählte_strecke).SubItems(6).Text + zw_string + ","
            ListView2.Items(ausgewählte_strecke).SubItems(7).Text = ListView2.Items(ausgewählte_strecke).SubItems(7).Text + zw_string1 + ","
            i = i + 1
        Loop

    End Sub

    ''' <summary>
    ''' Blinks Strte_Strecke between yellow and green. Any other starting colour turns it yellow
    ''' first.
    ''' </summary>
    Private Sub Timer4_Tick(sender As Object, e As EventArgs) Handles Timer4.Tick
        If Strte_Strecke.BackColor = Color.Yellow Then
            Strte_Strecke.BackColor = Color.Green
        Else
            Strte_Strecke.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick the label colour for the current route and tints the route's name and
    ''' colour columns with it. Cancelling changes nothing.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim beschru_far As Integer
        If Not (ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then Exit Sub
        ListView2.Items(ausgewählte_strecke).SubItems(0).ForeColor = ColorDialog1.Color
        ListView2.Items(ausgewählte_strecke).SubItems(5).ForeColor = ColorDialog1.Color
        ' Stored as a Win32 colour number (red in the low byte, blue in the third), as every reader
        ' of this column takes it, e.g. pure red is 255. fahrspur_zeigen reads it back with CInt.
        beschru_far = ColorTranslator.ToWin32(ColorDialog1.Color)
        ListView2.Items(ausgewählte_strecke).SubItems(5).Text = CStr(beschru_far)
    End Sub

    Private Sub FahrSpurAnzeigen_Click(sender As Object, e As EventArgs) Handles FahrSpurAnzeigen.Click
        fahrspur_zeigen()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        fahrspur_nicht_zeigen()
    End Sub

    ''' <summary>
    ''' Yellow marks recording as armed. Color.Empty returns the button to its default background.
    ''' </summary>
    Private Sub FahrSpurAufnehmen_CheckedChanged(sender As Object, e As EventArgs) Handles FahrSpurAufnehmen.CheckedChanged
        If FahrSpurAufnehmen.Checked Then
            Strte_Strecke.BackColor = Color.Yellow
        Else
            Strte_Strecke.BackColor = Color.Empty
        End If
    End Sub

    Private Sub ToolTip1_Popup(sender As Object, e As PopupEventArgs)

    End Sub

    ''' <summary>
    ''' Same scan as fahrspur_nicht_zeigen, but after a Yes it matches the bare "WMBS_SK" prefix.
    ''' That covers every route's labels and group names, e.g. "WMBS_SK2".
    ''' </summary>
    Private Sub AlleFahrspurenLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim ant As Integer
        Dim w_string As String
        Dim w1_string As String
        Dim suchstring As String
        Dim such_len As Integer
        Dim str_e(10000) As String
        Dim index As Integer
        ant = msgbox1(LG("Sollen alle angezeigten Fahrspuren auf der Anlage gelöscht werden?"), vbYesNo, LG("Fahrspuren löschen"))
        If Not (ant = vbYes) Then
            Exit Sub
        End If
        suchstring = "WMBS_SK"
        such_len = suchstring.Length
        index = 0
        Send_Command("500")
        For Each t As String In C_Parameter
            w_string = t
            If w_string.Length > such_len Then
                w1_string = w_string.Substring(0, such_len)
                If w1_string = suchstring Then
                    str_e(index) = w_string
                    index = index + 1
                End If
            End If
        Next
        index = 0
        While str_e(index) <> ""
            Send_Command("136;" + str_e(index))
            index = index + 1
        End While
    End Sub
    ''' <summary>
    ''' Shrinks the form to a preset size and scrolls to a preset point so that only one region of
    ''' the form shows. Maximized windows are restored first, because the size cannot change while
    ''' maximized.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        If (WindowState = FormWindowState.Maximized) Then
            WindowState = FormWindowState.Normal
        End If
        Me.Width = 545
        Me.Height = 160
        AutoScrollPosition = New Point(460, 390)
        Me.Update()
    End Sub
    ''' <summary>
    ''' Opacity is (index+1)/10. Index 0 would give 0.1 and is raised to 0.2, while index 9 gives
    ''' 1.0, fully opaque.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged

        Dim gr As Double
        gr = ToolStripComboBox1.SelectedIndex
        f_transparenz = (gr + 1) / 10
        If f_transparenz = 0.1 Then
            f_transparenz = 0.2
        End If
        Me.Opacity = f_transparenz
    End Sub
    Private Sub ToolStripComboBox1_Click(sender As Object, e As EventArgs) Handles ToolStripComboBox1.Click

    End Sub

    Private Sub MBS_SK_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' Preset view like Button12, with its own size and scroll point.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        If (WindowState = FormWindowState.Maximized) Then
            WindowState = FormWindowState.Normal
        End If
        Me.Width = 574
        Me.Height = 391
        AutoScrollPosition = New Point(460, 35)
        Me.Update()
    End Sub

    ''' <summary>
    ''' Preset view like Button12, scrolled to the left edge.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        If (WindowState = FormWindowState.Maximized) Then
            WindowState = FormWindowState.Normal
        End If
        Me.Width = 493
        Me.Height = 374
        AutoScrollPosition = New Point(0, 35)
        Me.Update()
    End Sub

    ''' <summary>
    ''' Preset view like Button12, scrolled far to the right.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        If (WindowState = FormWindowState.Maximized) Then
            WindowState = FormWindowState.Normal
        End If
        Me.Width = 326
        Me.Height = 392
        AutoScrollPosition = New Point(997, 26)
        Me.Update()
    End Sub

    ''' <summary>
    ''' Restores the scroll position from autoscrollx and autoscrolly once the form is first shown.
    ''' </summary>
    Private Sub MBS_SK_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        AutoScrollPosition = New Point(autoscrollx, autoscrolly)
    End Sub
End Class
