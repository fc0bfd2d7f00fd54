Imports System.IO

Partial Public Class MBS_SK

    ''' <summary>
    ''' Fills the locomotive and camera combo boxes from the server, selects the first entry of
    ''' each, switches to that camera and loads the selected locomotive's speed into TrackBar1 and
    ''' Label12. Both lists are cleared first, so a failed command leaves that list empty.
    ''' </summary>
    Private Sub lok_kamera_einlesen()
        Dim eintrag As String
        LokAuswahl.Items.Clear()
        kameraauswahl.Items.Clear()
        If Send_Command("350;" & "1") = True Then
            ' Entries are taken in order until one equals "1", which ends the list. That entry and
            ' everything after it are not added.
            For Each eintrag In C_Parameter
                If eintrag = "1" Then Exit For
                LokAuswahl.Items.Add(eintrag)
            Next
        End If
        If Send_Command("250;" & "0") = True Then
            For Each eintrag In C_Parameter
                If eintrag = "1" Then Exit For
                kameraauswahl.Items.Add(eintrag)
            Next
        End If
        ' Setting Text to the first item selects the locomotive that the later "370" request and
        ' the speed display use.
        If LokAuswahl.Items.Count > 0 Then
            LokAuswahl.Text = LokAuswahl.Items(0)
        End If
        LokAuswahl.Update()
        kameraauswahl.Update()
        ' The camera switch and the speed reading happen only when at least one camera came back.
        ' With locomotives but no cameras, TrackBar1 keeps its old value.
        If kameraauswahl.Items.Count > 0 Then
            kameraauswahl.Text = kameraauswahl.Items(0)
            LokAuswahl.Show()
            kameraauswahl.Show()
            ' Sends "271;<camera>". The result is not checked, so nothing changes on failure.
            If Send_Command("271;" & kameraauswahl.Text) = True Then
            End If

            If Send_Command("370;" & LokAuswahl.Text & ";1") = True Then
                For Each eintrag In C_Parameter
                    ' Each reading is clamped to the TrackBar range before it is assigned, because
                    ' TrackBar.Value throws outside Minimum..Maximum. If several values come back,
                    ' the last one stays on screen.
                    lok_tempo = eintrag
                    If lok_tempo > TrackBar1.Maximum Then lok_tempo = TrackBar1.Maximum
                    If lok_tempo < TrackBar1.Minimum Then lok_tempo = TrackBar1.Minimum
                    TrackBar1.Value = lok_tempo
                    If DeutschToolStripMenuItem.Checked = True Then
                        ' The km/h value is mm/s divided by 3.2 and truncated by Int. For example,
                        ' 320 gives "320 mm/s 100 km/h". In English it gives 100 / 1.609344, shown
                        ' as 62 mph.
                        Label12.Text = CInt(lok_tempo) & " mm/s " & Int(lok_tempo / 3.2) & " km/h"
                    Else
                        Label12.Text = CInt(lok_tempo) & " mm/s " & Int(lok_tempo / 3.2 / 1.609344) & " mph"
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles the check mark, and zordern mirrors it. TopMost is set from zordern, so the form
    ''' stays above other windows while the item is checked.
    ''' </summary>
    Private Sub FensterImmerImVordergrundToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FensterImmerImVordergrundToolStripMenuItem.Click
        If FensterImmerImVordergrundToolStripMenuItem.Checked = False Then
            FensterImmerImVordergrundToolStripMenuItem.Checked = True
            zordern = True
            Me.TopMost = zordern
        Else
            FensterImmerImVordergrundToolStripMenuItem.Checked = False
            zordern = False
            Me.TopMost = zordern
        End If
    End Sub

    ''' <summary>
    ''' Turning this mode on starts Timer1 and clears zordern and TopMost. The form then stops being
    ''' permanently on top and is instead raised by each Timer1 tick. The check mark of the other
    ''' menu item is not touched here.
    ''' </summary>
    Private Sub FensterVorMBSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FensterVorMBSToolStripMenuItem.Click
        If FensterVorMBSToolStripMenuItem.Checked = False Then
            FensterVorMBSToolStripMenuItem.Checked = True
            Timer1.Enabled = True
            zordern2 = True
            zordern = False
            Me.TopMost = zordern
        Else
            FensterVorMBSToolStripMenuItem.Checked = False
            Timer1.Enabled = False
            zordern2 = False
        End If
    End Sub

    ''' <summary>
    ''' Setting TopMost to True and straight back to False brings the form to the front once without
    ''' leaving it topmost. This repeats on every tick while the menu item is checked.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If (FensterVorMBSToolStripMenuItem.Checked = True) Then
            TopMost = True
            TopMost = False
        Else
        End If
    End Sub

    ''' <summary>
    ''' Only the check mark is toggled here; nothing else happens in this handler.
    ''' </summary>
    Private Sub AutomVerbindungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomVerbindungToolStripMenuItem.Click
        If AutomVerbindungToolStripMenuItem.Checked = False Then
            AutomVerbindungToolStripMenuItem.Checked = True
        Else
            AutomVerbindungToolStripMenuItem.Checked = False
        End If

    End Sub

    Private Sub Neu_Laden1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Liste_Neu_Laden1.Click
        init()
    End Sub


    ''' <summary>
    ''' Loads a ListView from a text file of " $ "-separated fields, one item per line. Unless
    ''' bAppend is True, the list is emptied first, even when the file does not exist.
    ''' </summary>
    Public Sub lvw_ReadData(lvw As ListView, ByVal sDataFile As String, Optional ByVal bAppend As Boolean = False)
        Dim sCurrentLine As String
        Dim sArray() As String
        Dim lvwItem As ListViewItem
        Dim i As Integer

        Dim iColCount As Integer

        If Not bAppend Then
            lvw.Items.Clear()
        End If
        If Not File.Exists(sDataFile) Then
            Exit Sub
        End If

        ' The column count sets how many fields each line must supply. Lines written by
        ' lvw_WriteData end with " $ ", so Split returns one extra empty field. A list with 4
        ' columns therefore gives UBound 4, equal to iColCount.
        iColCount = lvw.Columns.Count

        Dim sReader As New StreamReader(sDataFile, System.Text.Encoding.Default)

        Do While Not sReader.EndOfStream

            sCurrentLine = sReader.ReadLine
            sArray = Split(sCurrentLine, " $ ")
            ' ReDim Preserve forces exactly iColCount + 1 fields. Extra fields are dropped, and
            ' missing ones are added as Nothing, so the indexing below stays in range.
            If UBound(sArray) <> iColCount Then
                ReDim Preserve sArray(iColCount)
            End If
            ' This Add overload takes the text and an image key. The second field is used as the
            ' image key and is also added again as the first subitem below.
            lvwItem = lvw.Items.Add(sArray(0), sArray(1))
            ' Adds fields 1..iColCount as subitems. With the trailing empty field, an item gets
            ' one more subitem than the ListView has columns.
            For i = 1 To iColCount
                lvwItem.SubItems.Add(sArray(i))
            Next
        Loop
        sReader.Close()

    End Sub


    ''' <summary>
    ''' Edits the selected turnout row of ListView1 through msgbox2 and an InputBox. Nothing happens
    ''' when no row is selected.
    ''' </summary>
    Private Sub Eintrag_aendern1_Click(sender As Object, e As EventArgs) Handles Eintrag_aendern1.Click
        Dim index As Integer
        Dim antwort As Integer
        Dim eingabe As String
        Dim weiche As String
        index = ListView1.SelectedIndices.Count
        If index > 0 Then
            index = ListView1.SelectedItems(0).Index
            weiche = ListView1.Items(index).SubItems(0).Text()
            ' vbYesNoCancel makes msgbox1 show msgbox2's third button. Cancel and the third button
            ' leave the row unchanged, because only vbNo and vbYes are handled.
            antwort = msgbox1(weiche & LG(" als Rückfallweiche? "), vbYesNoCancel, LG("Auswahl für Weiche ") & weiche)
            Debug.Print(antwort & "test")
            ' No marks the turnout as not a fallback turnout and blanks its target state in column
            ' 3.
            If antwort = vbNo Then
                ListView1.Items(index).SubItems(2).Text = LG("Nein")
                ListView1.Items(index).SubItems(3).Text = " "
            End If
            If antwort = vbYes Then
                ' TopMost is dropped while the InputBox is open and restored afterwards. The
                ' prompt offers the current state from column 1 as the default answer.
                If Me.TopMost = True Then
                    Me.TopMost = False
                    eingabe = InputBox(weiche & LG(" Stand der Weiche ") & ListView1.Items(index).SubItems(1).Text & vbNewLine & weiche & LG(" soll zustand (0 1 2 3 4)? "), LG("Auswahl für Weiche") & weiche, ListView1.Items(index).SubItems(1).Text)
                    Me.TopMost = True
                Else
                    eingabe = InputBox(weiche & LG(" Stand der Weiche ") & ListView1.Items(index).SubItems(1).Text & vbNewLine & weiche & LG(" soll zustand (0 1 2 3 4)? "), LG("Auswahl für Weiche") & weiche, ListView1.Items(index).SubItems(1).Text)
                End If
                ' Only a single character is accepted as the new target state. An empty answer,
                ' which is also what Cancel returns, leaves the row unchanged.
                If Len(eingabe) < 2 And eingabe <> "" Then
                    ListView1.Items(index).SubItems(2).Text = LG("Ja")
                    ListView1.Items(index).SubItems(3).Text = eingabe
                    antwort = 10
                    If antwort = vbYes Then
                        ListView1.Items(index).SubItems(4).Text = LG("Ja")
                    Else
                        ListView1.Items(index).SubItems(4).Text = LG("Nein")
                    End If
                    antwort = 10
                    If antwort = vbYes Then
                        ListView1.Items(index).SubItems(5).Text = LG("Ja")
                    Else
                        ListView1.Items(index).SubItems(5).Text = LG("Nein")
                    End If
                Else
                End If
            End If
        Else
        End If
        ListView1.Update()
        ListView1.Show()
    End Sub

    ''' <summary>
    ''' Writes ListView1 to the file named by listviewdatei.
    ''' </summary>
    Private Sub Liste_Speichern1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Liste_Speichern1.Click
        lvw_WriteData(ListView1, listviewdatei)

    End Sub
    '-----------------------------------------------------------------------------
    'Funktion: 		lvw_WriteData
    'Zweck:			Schreibt die Daten eines ListView-Controls in eine Textdatei.
    'Parameter:		
    ' lvw           ListView-Control, dessen Inhalt geschrieben wird.
    ' sDataFile     Name der zu schreibenden Datei.
    '-----------------------------------------------------------------------------
    Public Sub lvw_WriteData(lvw As ListView, ByVal sDataFile As String)

        ' The writer opens with append False, so the file is truncated before the item check. An
        ' empty list therefore leaves an empty file instead of keeping the old content.
        Dim myStream As New StreamWriter(sDataFile, False, System.Text.Encoding.Default)
        Dim lvwItem As ListViewItem
        Dim iRow As Integer

        If lvw.Items.Count = 0 Then
            myStream.Close()
            Exit Sub
        End If

        ' Using disposes the writer, which flushes and closes the file once all items are written.
        Using myStream
            For Each lvwItem In lvw.Items
                ' Each field, including the last one, is followed by " $ ". lvw_ReadData relies on
                ' that trailing separator when it counts fields.
                myStream.Write(lvwItem.Text)
                myStream.Write(" $ ")
                For iRow = 1 To lvwItem.SubItems.Count - 1

                    myStream.Write(lvwItem.SubItems(iRow).Text)
                    myStream.Write(" $ ")
                Next
                myStream.WriteLine()
            Next

        End Using
    End Sub

    ' Abfrage welcher Eintrag gelöscht werden soll

    Private Sub Eintrag_delete2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eintrag_delete2.Click
        Dim index As Integer
        index = ListView1.SelectedIndices.Count
        If index > 0 Then
            ' Removes only the first selected row. The file is not changed until the list is
            ' saved.
            ListView1.SelectedItems(0).Remove()
        Else
        End If


    End Sub

    ''' <summary>
    ''' ListView1 is cleared before the question is asked, and init runs whether or not the file was
    ''' deleted.
    ''' </summary>
    Private Sub List_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List_delete.Click
        ListView1.Items.Clear()
        If My.Computer.FileSystem.FileExists(listviewdatei) Then
            Dim antwort As Integer
            antwort = msgbox1(LG("Soll Datei Weichen Liste RFW gelöscht werden? "), vbYesNo, LG("Löschen"))
            If antwort = vbYes Then
                My.Computer.FileSystem.DeleteFile(listviewdatei)
            End If
        End If
        init()
    End Sub

    ''' <summary>
    ''' Sends "305;&lt;turnout&gt;;&lt;column 3&gt;" for every row, including rows whose column 3
    ''' holds " " after a No in Eintrag_aendern1.
    ''' </summary>
    Private Sub All_Soll_Setzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles All_Soll_Setzen.Click
        Dim index As Integer
        For index = 0 To ListView1.Items.Count - 1
            Send_Command("305;" & ListView1.Items(index).Text & ";" & ListView1.Items(index).SubItems(3).Text)
        Next
    End Sub

    ''' <summary>
    ''' Marks every row as a fallback turnout. The target states in column 3 are left as they are.
    ''' </summary>
    Private Sub All_RFW_Setzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles All_RFW_Setzen.Click
        Dim index As Integer
        For index = 0 To ListView1.Items.Count - 1
            ListView1.Items(index).SubItems(2).Text = LG("Ja")
        Next
    End Sub

    ''' <summary>
    ''' Each help menu item shows FHelp at posix/posiy as a modal dialog, with only one of the four
    ''' lists visible. make_Sprache fills those lists in the current language.
    ''' </summary>
    Private Sub OptionenToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionenToolStripMenuItem1.Click
        FHelp.Location = New Point(posix, posiy)
        FHelp.ListBox4.Hide()
        FHelp.ListBox1.Hide()
        FHelp.ListBox3.Hide()
        FHelp.ListBox2.Show()
        FHelp.ShowDialog()
    End Sub

    Private Sub RFWToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RFWToolStripMenuItem.Click
        FHelp.Location = New Point(posix, posiy)
        FHelp.ListBox4.Hide()
        FHelp.ListBox1.Hide()
        FHelp.ListBox2.Hide()
        FHelp.ListBox3.Show()
        FHelp.ShowDialog()
    End Sub


    Private Sub StreckenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StreckenToolStripMenuItem.Click
        FHelp.Location = New Point(posix, posiy)
        FHelp.ListBox3.Hide()
        FHelp.ListBox1.Hide()
        FHelp.ListBox2.Hide()
        FHelp.ListBox4.Show()
        FHelp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads a text file line by line into FHelp.ListBox1, replacing its content. An empty file,
    ''' where Peek is below 0, leaves the list empty. The reader is kept in the reader field and
    ''' closed here.
    ''' </summary>
    Private Sub ReadFile_help(ByVal datafile As String)
        Dim textzeile As String
        reader = File.OpenText(datafile)
        FHelp.ListBox1.Items.Clear()
        If reader.Peek < 0 Then
        Else
            Do While Not reader.EndOfStream
                textzeile = reader.ReadLine()
                FHelp.ListBox1.Items.Add(textzeile)
            Loop
        End If
        reader.Close()
        FHelp.ListBox1.Update()
        FHelp.ListBox1.Show()
    End Sub


    ''' <summary>
    ''' Toggles the form width between 1032 and 496 at a fixed height of 427. Streck_fenster records
    ''' which of the two sizes is shown.
    ''' </summary>
    Private Sub Streckenfenster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Streckenfenster.Click
        If Streck_fenster = True Then
            Me.Height = 427
            Me.Width = 1032
            Streck_fenster = False
        Else
            Me.Height = 427
            Me.Width = 496
            Streck_fenster = True
        End If
    End Sub

    Private Sub AllgemeinToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllgemeinToolStripMenuItem.Click
        FHelp.Location = New Point(posix, posiy)
        FHelp.ListBox4.Hide()
        FHelp.ListBox3.Hide()
        FHelp.ListBox2.Hide()
        FHelp.ListBox1.Show()
        FHelp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Toggles the height between 545 and 427 at width 1032. Lok_fenster records the state. The
    ''' width set by Streckenfenster_Click is overwritten.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Lok_fenster = True Then
            Me.Height = 545
            Me.Width = 1032
            Lok_fenster = False
        Else
            Me.Height = 427
            Me.Width = 1032
            Lok_fenster = True
        End If
    End Sub

    ''' <summary>
    ''' Appends a new route row to ListView2 with the entered name. An empty answer or Cancel adds
    ''' nothing.
    ''' </summary>
    Private Sub Neue_strecke_erstellen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Neue_strecke_erstellen.Click
        Dim strecken_name As String
        Dim i As Integer
        ' The count is taken before Add, so Items(i) is the row just added.
        i = ListView2.Items.Count
        If Me.TopMost = True Then
            Me.TopMost = False
            strecken_name = InputBox(LG(" Name der Strecke eingeben "), LG("Name der neuen Strecke"), "test")
            Me.TopMost = True
        Else
            strecken_name = InputBox(LG(" Name der Strecke eingeben "), LG("Name der neuen Strecke"), "test")
        End If

        If strecken_name <> "" Then
            ListView2.Items.Add(strecken_name)
            ' Seven subitems are added, giving the eight columns the other route code reads.
            ' Column 5 starts at "0", which berechne_info turns into a colour through FromWin32
            ' (black). The single spaces in columns 6 and 7 are short enough for berechne_info to
            ' skip its column 7 parsing.
            ListView2.Items(i).SubItems.Add(" ")
            ListView2.Items(i).SubItems.Add(" ")
            ListView2.Items(i).SubItems.Add(" ")
            ListView2.Items(i).SubItems.Add(" ")
            ListView2.Items(i).SubItems.Add("0")
            ListView2.Items(i).SubItems.Add(" ")
            ListView2.Items(i).SubItems.Add(" ")
        End If
    End Sub

    Private Sub Neu_einlesen_lok_kamera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Neu_einlesen_lok_kamera.Click
        lok_kamera_einlesen()
    End Sub

    Private Sub kameraauswahl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles kameraauswahl.SelectedIndexChanged

        ' Switches the camera on each selection change. The result is ignored.
        If Send_Command("271;" & kameraauswahl.Text) = True Then
        End If


    End Sub

    ''' <summary>
    ''' Reads the newly selected locomotive's speed with "370;&lt;loco&gt;;0" rather than ";1",
    ''' clamps it to the TrackBar range and shows it. After that it always sends
    ''' "131;0;&lt;loco&gt;", even if the read failed.
    ''' </summary>
    Private Sub LokAuswahl_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LokAuswahl.SelectedIndexChanged
        If Send_Command("370;" & LokAuswahl.Text & ";0") = True Then
            For Each eintrag In C_Parameter
                lok_tempo = eintrag
                If lok_tempo > TrackBar1.Maximum Then lok_tempo = TrackBar1.Maximum
                If lok_tempo < TrackBar1.Minimum Then lok_tempo = TrackBar1.Minimum
                TrackBar1.Value = lok_tempo
                TrackBar1.Update()
                TrackBar1.Show()
                If DeutschToolStripMenuItem.Checked = True Then
                    Label12.Text = CInt(lok_tempo) & " mm/s " & Int(lok_tempo / 3.2) & " km/h"
                Else
                    Label12.Text = CInt(lok_tempo) & " mm/s " & Int(lok_tempo / 3.2 / 1.609344) & " mph"
                End If
            Next
        End If
        Send_Command("131;0;" & LokAuswahl.Text)
    End Sub

    ''' <summary>
    ''' Sends the TrackBar position as the selected locomotive's new speed. It first checks with
    ''' "50" and switches on with "51;True" when needed.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Dim p_anlage_on As Boolean

        lok_tempo = TrackBar1.Value
        If Send_Command("50") Then
            ' The last parameter returned decides p_anlage_on. If the command fails or returns
            ' nothing, p_anlage_on stays False and "51;True" is sent.
            For Each eintrag In C_Parameter
                p_anlage_on = eintrag
            Next
        End If
        If p_anlage_on = False Then Send_Command("51" & ";" & "True")
        Send_Command("371;" & LokAuswahl.Text & ";1;" & lok_tempo)
        If DeutschToolStripMenuItem.Checked = True Then
            Label12.Text = CInt(lok_tempo) & " mm/s " & Int(lok_tempo / 3.2) & " km/h"
        Else
            Label12.Text = CInt(lok_tempo) & " mm/s " & Int(lok_tempo / 3.2 / 1.609344) & " mph"
        End If
    End Sub

    ''' <summary>
    ''' Stops the selected locomotive by sending speed 0 with the same "371" command as the
    ''' TrackBar.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        lok_tempo = 0
        TrackBar1.Value = lok_tempo
        Send_Command("371;" & LokAuswahl.Text & ";1;" & lok_tempo)
        ' In German LG returns "" unchanged, so the label is blanked. In English it gives the
        ' paired text of "", which is also blank when the table has no entry for it.
        Label12.Text = LG("")
    End Sub

    ''' <summary>
    ''' Stores the selected locomotive for the selected route. This happens before the dialog, so
    ''' Cancel still keeps the locomotive in column 1.
    ''' </summary>
    Private Sub Setze_Lok_Tempo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Setze_Lok_Tempo.Click
        Dim antwort As Integer
        If ListView2.Items.Count > 0 Then
            ListView2.Items(ausgewählte_strecke).SubItems(1).Text = LokAuswahl.Text
            antwort = msgbox1(LG("Auswahl:") & vbNewLine & LG("Nein = Tempo wird von MBS gesteuert") & vbNewLine & LG("Ja = Tempo der Lok wird auf ") & lok_tempo & LG(" gesetzt."), vbYesNoCancel, "Auswahl:")
            ' Yes stores the current lok_tempo as the route's fixed start speed, and No stores
            ' LG("MBS") in its place. Both set column 4 to "Nein". Strte_Strecke compares column 2
            ' with LG("MBS") to decide whether it sends a speed.
            If antwort = vbYes Then
                ListView2.Items(ausgewählte_strecke).SubItems(2).Text = lok_tempo
                ListView2.Items(ausgewählte_strecke).SubItems(4).Text = LG("Nein")
            End If
            If antwort = vbNo Then
                ListView2.Items(ausgewählte_strecke).SubItems(2).Text = LG("MBS")
                ListView2.Items(ausgewählte_strecke).SubItems(4).Text = LG("Nein")
            End If
        End If
    End Sub

    ''' <summary>
    ''' ausgewählte_strecke keeps the last selected route. Clearing the selection leaves the old
    ''' index in place, and the route handlers go on using it.
    ''' </summary>
    Private Sub ListView2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListView2.SelectedIndexChanged
        Dim index As Integer
        index = ListView2.SelectedIndices.Count
        If index = 0 Then
        Else
            ausgewählte_strecke = ListView2.SelectedItems(0).Index
        End If


    End Sub

    ''' <summary>
    ''' Only a non-empty list is written, so an empty ListView2 keeps the existing file.
    ''' lvw_WriteData on its own would truncate it.
    ''' </summary>
    Private Sub Strecken_Speichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Strecken_Speichern.Click
        If ListView2.Items.Count > 0 Then
            lvw_WriteData(ListView2, listviewdatei2)
        End If
    End Sub

    Private Sub Strecken_laden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Strecken_laden.Click
        init2()
    End Sub

    ''' <summary>
    ''' After a deletion the selected route falls back to index 0, because the old index may now
    ''' point past the end of the list.
    ''' </summary>
    Private Sub Strecken_Löschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Strecken_Löschen.Click
        Dim index As Integer
        index = ListView2.SelectedIndices.Count
        If index > 0 Then
            ListView2.SelectedItems(0).Remove()
            ausgewählte_strecke = 0
        Else
        End If
    End Sub

    ''' <summary>
    ''' Renames the selected route. The InputBox shows the current name, and an empty answer or
    ''' Cancel keeps it.
    ''' </summary>
    Private Sub Strecken_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Strecken_Edit.Click
        Dim neuename As String

        If ListView2.Items.Count > 0 Then

            If Me.TopMost = True Then
                Me.TopMost = False
                neuename = InputBox(LG(" Name der Strecke eingeben "), LG("Name der neuen Strecke"), ListView2.Items(ausgewählte_strecke).SubItems(0).Text)
                Me.TopMost = True
            Else
                neuename = InputBox(LG(" Name der Strecke eingeben "), LG("Name der neuen Strecke"), ListView2.Items(ausgewählte_strecke).SubItems(0).Text)
            End If
            If neuename <> "" Then
                ListView2.Items(ausgewählte_strecke).Text = neuename
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears ListView2 and deletes the route file only if the user confirms. Unlike
    ''' List_delete_Click, it does not reload anything afterwards.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim antwort As Integer
        ListView2.Items.Clear()
        If My.Computer.FileSystem.FileExists(listviewdatei2) Then
            antwort = msgbox1(LG("Soll Datei Streckenliste gelöschtt werden? "), vbYesNo, LG("Löschen"))
            If antwort = vbYes Then
                My.Computer.FileSystem.DeleteFile(listviewdatei2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts the selected route. It optionally begins track recording, sets the locomotive speed
    ''' unless the route is left to MBS, and parses the turnout list from column 3 into weichen1 and
    ''' stellung1.
    ''' </summary>
    Private Sub Strte_Strecke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Strte_Strecke.Click
        Dim startlok As String
        Dim lok_startgeschwindigkeit As Double
        Dim p_anlage_on As Boolean
        Dim descrip As String
        Dim rest As String
        Dim posik1 As Integer
        Dim posik2 As Integer
        Dim lange As Integer
        Dim index As Integer
        If FahrSpurAufnehmen.Checked = True Then
            Farhestrecke_einlesen()
        End If

        If ListView2.Items.Count() = 0 Then
            Exit Sub
        End If

        startlok = ListView2.Items(ausgewählte_strecke).SubItems(1).Text

        ' Column 4 is set to LG("Ja") before the check for a missing locomotive. A route whose
        ' locomotive is still " " is marked as started even though the method then returns.
        ListView2.Items(ausgewählte_strecke).SubItems(4).Text = LG("Ja")
        If startlok = " " Then Exit Sub
        If ListView2.Items(ausgewählte_strecke).SubItems(2).Text = LG("MBS") Then
        Else
            ' Column 2 is converted from text to a number here. For an MBS route the variable
            ' stays 0, so the label below shows "0 mm/s 0 km/h".
            lok_startgeschwindigkeit = ListView2.Items(ausgewählte_strecke).SubItems(2).Text
            If Send_Command("50") = True Then
                For Each eintrag In C_Parameter
                    p_anlage_on = eintrag
                Next
            End If
            If p_anlage_on = False Then Send_Command("51" & ";" & "True")
            Send_Command("371;" & startlok & ";1;" & lok_startgeschwindigkeit)
        End If
        gestartete_streckenlok(ausgewählte_strecke) = startlok
        Me.Width = 1325

        ' Column 3 holds entries of the form name, comma, one state character, one separator
        ' character. Take "W1,0;W22,1;" as an example. The first comma is at 1-based position 3,
        ' so the name is Substring(0, 2) = "W1" and the state is Substring(3, 1) = "0".
        descrip = ListView2.Items(ausgewählte_strecke).SubItems(3).Text
        posik2 = InStr(descrip, ",")
        posik1 = -2
        lange = posik2 + 3
        index = 0
        Do While posik2 > 0
            ' The start posik1 + 2 is 0-based, so it points past the previous comma, the state and
            ' the separator. The length lange - 4 ends just before the next comma. In the example,
            ' with posik1 3 and the next comma at 9, this gives Substring(5, 3) = "W22".
            rest = descrip.Substring(posik1 + 2, lange - 4)
            weichen1(ausgewählte_strecke, index) = rest
            rest = descrip.Substring(posik2, 1)
            stellung1(ausgewählte_strecke, index) = rest
            index += 1
            posik1 = posik2
            ' The search starts 3 characters after the comma, skipping its state and separator. 0
            ' ends the loop, so text after the last state is ignored.
            posik2 = InStr(posik2 + 3, descrip, ",")
            If posik2 = 0 Then
                lange = -1
            Else
                lange = posik2 - posik1 + 1
            End If
        Loop
        ' weichen_next restarts at the first parsed turnout of this route.
        weichen_next(ausgewählte_strecke) = 0
        If DeutschToolStripMenuItem.Checked = True Then
            Label12.Text = CInt(lok_startgeschwindigkeit) & " mm/s " & Int(lok_startgeschwindigkeit / 3.2) & " km/h"
        Else
            Label12.Text = CInt(lok_startgeschwindigkeit) & " mm/s " & Int(lok_startgeschwindigkeit / 3.2 / 1.609344) & " mph"
        End If
        Label13.Text = ""
    End Sub

    ''' <summary>
    ''' Stops the stopwatch and the selected route. It sends speed 0 only to routes that have their
    ''' own speed, ends recording and, if recording was active, moves the recorded track into the
    ''' list.
    ''' </summary>
    Private Sub Stoppe_Strecke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Stoppe_Strecke.Click
        Dim startlok As String
        stopuhr.Stop()
        If ListView2.Items.Count > 0 Then
            startlok = ListView2.Items(ausgewählte_strecke).SubItems(1).Text
            ListView2.Items(ausgewählte_strecke).SubItems(4).Text = LG("Nein")
            If ListView2.Items(ausgewählte_strecke).SubItems(2).Text = LG("MBS") Then
            Else
                ' MBS routes get no stop command, because their speed was never set here.
                Send_Command("371;" & startlok & ";1" & ";" & 0)
            End If
            gestartete_streckenlok(ausgewählte_strecke) = ""
            weichen_next(ausgewählte_strecke) = 0
        End If
        Timer4.Stop()
        fahrspureinlesem = False ' die Aufnahme endet mit der Fahrt
        Strte_Strecke.BackColor = Color.Empty
        If FahrSpurAufnehmen.Checked = True Then
            Farhestrecke_einlesen_in_liste()
            ' The recording option is unchecked after one stopped route.
            ' Alle_strecken_Stoppen_Click leaves it checked.
            FahrSpurAufnehmen.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Same as Stoppe_Strecke_Click for every row. It also clears each row's started locomotive and
    ''' turnout position, but does not stop the stopwatch.
    ''' </summary>
    Private Sub Alle_strecken_Stoppen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Alle_strecken_Stoppen.Click
        Dim startlok As String
        Dim index As Integer
        index = 0
        If ListView2.Items.Count > 0 Then
            For index = 0 To ListView2.Items.Count - 1
                startlok = ListView2.Items(index).SubItems(1).Text
                ListView2.Items(index).SubItems(4).Text = LG("Nein")
                If ListView2.Items(index).SubItems(2).Text = LG("MBS") Then
                Else
                    Send_Command("371;" & startlok & ";1" & ";" & 0)
                End If
                gestartete_streckenlok(index) = ""
                weichen_next(index) = 0
            Next
        End If
        Timer4.Stop()
        fahrspureinlesem = False ' die Aufnahme endet mit der Fahrt
        Strte_Strecke.BackColor = Color.Empty
        If FahrSpurAufnehmen.Checked = True Then
            Farhestrecke_einlesen_in_liste()
        End If
    End Sub

    ''' <summary>
    ''' Starts every route in ListView2. Recording is refused here because it works for a single
    ''' route only.
    ''' </summary>
    Private Sub Alle_strecken_Starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Alle_strecken_Starten.Click
        Dim startlok As String
        Dim index As Integer
        Dim p_anlage_on As Boolean
        Dim lok_startgeschwindigkeit As Double
        index = 0
        Dim descrip As String
        Dim rest As String
        Dim posik1 As Integer
        Dim posik2 As Integer
        Dim lange As Integer
        stopuhr.Stop()
        If FahrSpurAufnehmen.Checked = True Then
            MsgBox(LG("Fahrspur aufnehmen geht nur einzeln"))
            Exit Sub
        End If
        If ListView2.Items.Count = 0 Then
            Exit Sub
        End If
        ' Only the selected route decides whether the power check with "50" and "51;True" runs. If
        ' that route is an MBS route, power is not checked even when other routes send speeds
        ' below.
        startlok = ListView2.Items(ausgewählte_strecke).SubItems(1).Text
        ListView2.Items(ausgewählte_strecke).SubItems(4).Text = LG("Ja")
        If ListView2.Items(ausgewählte_strecke).SubItems(2).Text = LG("MBS") Then
        Else

            lok_startgeschwindigkeit = ListView2.Items(ausgewählte_strecke).SubItems(2).Text
            If Send_Command("50") = True Then
                For Each eintrag In C_Parameter
                    p_anlage_on = eintrag
                Next
            End If
            If p_anlage_on = False Then Send_Command("51" & ";" & "True")
        End If

        ' Each row is started and parsed with the same turnout format as Strte_Strecke_Click.
        ' em_index restarts at 0 for every route, so each route fills its own row of weichen1 and
        ' stellung1.
        For index = 0 To ListView2.Items.Count - 1
            startlok = ListView2.Items(index).SubItems(1).Text
            ListView2.Items(index).SubItems(4).Text = LG("Ja")
            If ListView2.Items(index).SubItems(2).Text = LG("MBS") Then
            Else
                lok_startgeschwindigkeit = ListView2.Items(index).SubItems(2).Text
                Send_Command("371;" & startlok & ";1;" & lok_startgeschwindigkeit)
            End If
            gestartete_streckenlok(index) = startlok
            Me.Width = 1325
            descrip = ListView2.Items(index).SubItems(3).Text
            posik2 = InStr(descrip, ",")
            posik1 = -2
            lange = posik2 + 3
            Dim em_index As Integer = 0
            Do While posik2 > 0
                rest = descrip.Substring(posik1 + 2, lange - 4)
                weichen1(index, em_index) = rest
                rest = descrip.Substring(posik2, 1)
                stellung1(index, em_index) = rest
                em_index += 1
                posik1 = posik2
                posik2 = InStr(posik2 + 3, descrip, ",")
                If posik2 = 0 Then
                    lange = -1
                Else
                    lange = posik2 - posik1 + 1
                End If
            Loop
            weichen_next(index) = 0
        Next
    End Sub

    ''' <summary>
    ''' Shows the selected route's name in Label14 and lists its turnouts and states from column 3
    ''' in ListView3. It uses the same parsing as Strte_Strecke_Click, and the form is widened even
    ''' when there are no routes.
    ''' </summary>
    Private Sub Weichen_Liste_bearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Weichen_Liste_bearbeiten.Click
        Dim descrip As String
        Dim rest As String
        Dim posik1 As Integer
        Dim posik2 As Integer
        Dim lange As Integer
        Dim index As Integer
        Dim stellung As String
        Me.Width = 1325
        If ListView2.Items.Count > 0 Then
            Label14.Text = ListView2.Items(ausgewählte_strecke).Text
            descrip = ListView2.Items(ausgewählte_strecke).SubItems(3).Text
            ListView3.Items.Clear()
            posik2 = InStr(descrip, ",")
            posik1 = -2
            lange = posik2 + 3
            index = 0
            Do While posik2 > 0
                rest = descrip.Substring(posik1 + 2, lange - 4)
                ' index counts the rows added to the freshly cleared ListView3, so Items(index) is
                ' the row just added.
                ListView3.Items.Add(rest)
                stellung = descrip.Substring(posik2, 1)
                ListView3.Items(index).SubItems.Add(stellung)
                index += 1
                posik1 = posik2
                posik2 = InStr(posik2 + 3, descrip, ",")
                If posik2 = 0 Then
                    lange = -1
                Else
                    lange = posik2 - posik1 + 1
                End If
            Loop
        End If
        ListView3.Update()
        ListView3.Show()
    End Sub

End Class
