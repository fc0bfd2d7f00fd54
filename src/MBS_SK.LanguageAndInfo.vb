Imports System.Threading
Imports System.Globalization
Partial Public Class MBS_SK

    ' 15.11.2017 changled Ressourcen in MBS_SK zu Sprache
    '            make Sprach_Dateien_Kontrolle
    ' 16.11.2017 corr Sprach_Dateien_Kontrolle
    '            neue Ressource form3_enDE.txt
    ' 18.11.2017 corr Sprach_Dateien_Kontrolle
    '            neue Ressource form4_enDE.txt
    ' 01.12.2017 neu doppelte Lok
    ' 04.12.2017 make_Sprache
    '            make_labelsundboxform2
    '            make_labelsundboxform4
    ' 09.12.2017 LG(par1)
    ' 02.03.2018 con_to_sy
    ' 03.03.2018 sy_to_con 
    ' 09.03.2018 neues wl-Format in Liste#__T_R____S__ : da x 1000
    ' 10.03.2018 idx := CInt(.SubItems(1).Text) / 1000
    ' 11.03.2018 set_Weiche_Real untervers.
    ' 04.05.2018 Steuerung über SLX(Basic) Übertragung des Bildschirm nicht nötig
    ' 05.05.2018 Test kommentieren
    ' 07.05.2018 Bezeichnung TV_Anzeige_Weichen
    ' 26.05.2018 Lokliste
    ' 08.06.2018 Fehler mit RefreshLokliste ( einziger Lok, verschwunden )
    ' 15.07.2018 Schienensuche nach Norden soll schneller gehen weiteres +3 nach i erst weiter 
    ' 10.11.2018 reicht old_val wenn doppelte Übernahme ist da
    '            bei Schattenname werden : gegen ' getauscht
    ' 15.02.2019 LG(que)
    ' 22.02.2019 modifiziert Zugriff auf Ressource, nur im EXE Modus
    '            auch IniStandort
    ' 01.03.2019 Doppelte Einträge werden überschrieben
    ' 25.06.2019 WMBS_SK Nr. IniDat machen testen NäherungsSensoren alle Groessen
    ' 30.06.2019 Fahrstrasse
    ' 04.07.2019 Streckenschalter
    '            SwBlock: Variable up_dn
    '            da Reedkontakt auf Strasse2 steheni bleibt bei einfahrt der code 11_1 auf 11_1 
    '            da nicht auf 10_1 zurück gesetzt wird
    ' 09.07.2019 Streckenschaltung
    '            Test_für_Studenten
    '            Rangieren
    ' 27.07.2019 Programm Version generalüberholt. Schattenweichen funktionieren und Weichenliste
    ' 04.08.2019 Hauptlicht auf Ln_WMBS_SK
    ' 17.12.2019 Freizeitmode Fehler im Code
    '           GBNr in Kreuzuingen entfernen einstellen
    ' 21.12.2019 end_auto entfernt
    ' 16.02.2020 eps abfrage ob in anderem Abschnitt
    ' 30.10.2020 Beenden auf Freizeit Fehler 
    ' 06.01.2021 Fahrstrassenabschnitte mit = 0
    ' 07.01.2022 z blinkt 
    ' 10.01.2022 z Programmende mit FS Beseitigt
    ' 06.02.2022 eigene Kamera Timer deaktivieren abschalten
    ' 02.03.2022 neu ohne Resource
    ' 03.03.2022 neu SK_HSL_Lok! ohne Resource()
    '            neu ohne KK(Liest Lok aufPosition)
    ' 14.03.2022 neu keine Version Unterschlede mehr
    '            Rückruf_Name in jedem Text einbauen
    ' 06.10.2022 neu SK_HSL_Loks_Plugin jetzt vereint
    ' 10.01.2023 neu Vers. ohne SK_HSL_Lok!   da Unterprogramm eingefügt wurde
    ' 29.05.2023 reset mit Form 5
    Public text_Version As String
    Public Text_plugin_name As String

    '*****************************************KZMAP*
    Private Sub Timer5_Tick(sender As Object, e As EventArgs) Handles Timer5.Tick
        Dim keine_markierung As Integer
        ' Connect is tried on every tick. When it fails, warte_connect runs and nothing else
        ' happens in that tick.
        If Clients.Connect("127.0.0.1", 31285, 31286) = False Then
            Me.warte_connect()
        Else
            If form4_info4_form = True Then
                keine_markierung = 0
                If Clients.Send_Command("130") Then ' alle markierte Schienen abfragen
                    For Each objektname As String In Clients.C_Parameter
                        name1_selekt = objektname
                        If name1_selekt.Length > 8 Then
                            ' A name counts only if it is longer than 8 characters and starts with
                            ' "WMBS_SK". Once one name fails, keine_markierung stays 1 and no later
                            ' name is accepted.
                            If name1_selekt.Substring(0, 7) = "WMBS_SK" And keine_markierung = 0 Then
                            Else
                                keine_markierung = 1
                            End If
                        Else
                            keine_markierung = 1
                        End If
                    Next
                End If
            End If
            If Clients.Send_Command("370" + ";" + LokAuswahl.Text + ";1") Then
                For Each tempo As Double In Clients.C_Parameter
                    ' Readings above 750 are capped before they reach TrackBar1.Value. The check
                    ' uses the rounded value.
                    If CInt(tempo) > TrackBar1.Maximum Then
                        tempo = TrackBar1.Maximum
                    End If
                    TrackBar1.Value = CInt(tempo)
                    If DeutschToolStripMenuItem.Checked = True Then
                        ' km/h is mm/s divided by 3.2, truncated by Int. A reading of 750 shows
                        ' "750 mm/s 234 km/h".
                        Label12.Text = CInt(tempo) & " mm/s " & Int((tempo / 3.2)) & " km/h"
                    Else
                        Label12.Text = CInt(tempo) & " mm/s " & Int((tempo / 3.2) / 1.609344) & " mph"
                    End If

                Next
            End If
        End If
    End Sub 'nur notwendig wenn ich in MBS_SK arbeite
    Private Sub stopuhr_Tick(sender As Object, e As EventArgs) Handles stopuhr.Tick
        ' Counts ticks only. The time each count stands for follows the timer interval.
        stopuhr_zeit = stopuhr_zeit + 1
    End Sub 'Dauer der markierten Schienen
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        'KZMap 26.06.2023

        Form3.Show()
    End Sub 'öffne Form 3 : Übersicht
    Private Sub AlleFahrspurenLöschenToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles AlleFahrspurenLöschenToolStripMenuItem.Click
        ' lösche alle Fahspuren level "T0R__S__"
        Dim ant As Integer
        ' vbYesNo hides the third button of msgbox2. Only Yes deletes anything.
        ant = msgbox1(LG("Sollen alle angezeigten Fahrspuren auf der Anlage gelöscht werden?"), vbYesNo, LG("Fahrspuren löschen")) 'Levels anzeigen und wählen

        If ant = vbYes Then
            Dim suchstring, w_string As String
            Dim such_len, index As Integer
            ' Holds up to 10001 names. A name must be longer than "WMBS_SK" itself, so the bare
            ' prefix is never collected.
            Dim str_e(10000) As String
            suchstring = "WMBS_SK"
            such_len = suchstring.Length
            index = 0
            Clients.Send_Command("500") ' abfragen ob Ausschalten unter Verhalten sinnvoll ist
            For Each t As String In Clients.C_Parameter
                w_string = t
                If w_string.Length > such_len Then
                    Dim w1_string As String = w_string.Substring(0, such_len)
                    If w1_string = suchstring Then
                        str_e(index) = w_string
                        index = index + 1
                    End If
                End If
            Next
            index = 0
            ' The first unfilled slot ends the loop, because an unset String element is Nothing,
            ' which VB treats as equal to "". Collected names are never empty, so each is sent
            ' once as "136;<name>".
            Do While Not (str_e(index) = "")
                Clients.Send_Command("136" + ";" + str_e(index))
                index = index + 1
            Loop
        End If

    End Sub 'ok löschen: erledigt alle level "T0R__S__" löschen , abgleich mit str_e der kommt von Clients.Send_Command("500" da mit langem Text=T"blibb aber nur zum Teil vorgesehen
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        ' Message ausgeben
        Dim keine_markierung As Integer
        keine_markierung = 0
        If Clients.Send_Command("130") Then ' alle markierte Schienen abfragen
            For Each objektname As String In Clients.C_Parameter
                name1_selekt = objektname
                If name1_selekt.Length > 8 Then
                    ' Same filter as in Timer5_Tick. berechne_info clears Info4 on every call, so
                    ' when several marked tracks qualify, Info4 shows the last one.
                    If name1_selekt.Substring(0, 7) = "WMBS_SK" And keine_markierung = 0 Then
                        berechne_info()
                    Else
                        keine_markierung = 1
                    End If
                Else
                    keine_markierung = 1
                End If
            Next
        End If
        '
        If keine_markierung = 1 Then
            ' Shown only when a non-matching name came back. An empty answer or a failed command
            ' leaves keine_markierung at 0 and shows nothing.
            MsgBox(LG("Sie haben keine Markierung selektiert"))
        End If
    End Sub
    Private Sub DeutschToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeutschToolStripMenuItem.Click
        ' The Checked flags must be set before make_Sprache runs, because it and every label
        ' helper choose the language by DeutschToolStripMenuItem.Checked.
        DeutschToolStripMenuItem.Checked = True
        EnglischToolStripMenuItem.Checked = False
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE")
        cAktiveRegion = CultureInfo.CurrentCulture.Clone()
        ' Only the decimal separator is overridden; the other German formats stay. Text converted
        ' to numbers, such as the speed readings, and numbers turned back into text then use "."
        ' in both languages. Clone gives a writable copy, so NumberFormat can be changed.
        cAktiveRegion.NumberFormat.NumberDecimalSeparator = "."
        Thread.CurrentThread.CurrentCulture = cAktiveRegion
        make_Sprache()
        init()
        init2()
        lok_kamera_einlesen()
    End Sub
    Private Sub EnglischToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnglischToolStripMenuItem.Click
        EnglischToolStripMenuItem.Checked = True
        DeutschToolStripMenuItem.Checked = False
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        cAktiveRegion = CultureInfo.CurrentCulture.Clone()
        cAktiveRegion.NumberFormat.NumberDecimalSeparator = "."
        Thread.CurrentThread.CurrentCulture = cAktiveRegion
        make_Sprache()
        init()
        init2()
        lok_kamera_einlesen()
    End Sub
    Private Sub make_Sprache()
        Dim stringfrTx1 As String
        Dim ary1() As String
        Dim i As Integer = 0

        If DeutschToolStripMenuItem.Checked = True Then
            '!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!! extrahieren Texte Deutsch
            stringfrTx1 = My.Resources.Allg_DE
            ary1 = Split(stringfrTx1, vbCrLf)
            'Help
            FHelp.ListBox1.Items.Clear()
            i = 0
            ' Every CRLF-separated line of the resource becomes one list entry. A resource saved
            ' with LF-only line ends arrives as a single entry.
            Do While i < UBound(ary1) + 1
                FHelp.ListBox1.Items.Add(ary1(i))
                i = i + 1
            Loop
            stringfrTx1 = My.Resources.opt_DE
            ary1 = Split(stringfrTx1, vbCrLf)
            'Help
            FHelp.ListBox2.Items.Clear()
            i = 0
            Do While i < UBound(ary1) + 1
                FHelp.ListBox2.Items.Add(ary1(i))
                i = i + 1
            Loop
            stringfrTx1 = My.Resources.rfw_DE
            ary1 = Split(stringfrTx1, vbCrLf)
            'Help
            FHelp.ListBox3.Items.Clear()
            i = 0
            Do While i < UBound(ary1) + 1
                FHelp.ListBox3.Items.Add(ary1(i))
                i = i + 1
            Loop
            stringfrTx1 = My.Resources.strecke_DE
            ary1 = Split(stringfrTx1, vbCrLf)
            'Help
            FHelp.ListBox4.Items.Clear()
            i = 0
            Do While i < UBound(ary1) + 1
                FHelp.ListBox4.Items.Add(ary1(i))
                i = i + 1
            Loop
        Else
            '!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!! extrahieren Texte Englisch
            stringfrTx1 = My.Resources.Allg_EN
            ary1 = Split(stringfrTx1, vbCrLf)
            'Help
            FHelp.ListBox1.Items.Clear()
            i = 0
            Do While i < UBound(ary1) + 1
                FHelp.ListBox1.Items.Add(ary1(i))
                i = i + 1
            Loop

            stringfrTx1 = My.Resources.opt_EN
            ary1 = Split(stringfrTx1, vbCrLf)
            'Help
            FHelp.ListBox2.Items.Clear()
            i = 0
            Do While i < UBound(ary1) + 1
                FHelp.ListBox2.Items.Add(ary1(i))
                i = i + 1
            Loop
            stringfrTx1 = My.Resources.rfw_EN
            ary1 = Split(stringfrTx1, vbCrLf)
            'Help
            FHelp.ListBox3.Items.Clear()
            i = 0
            Do While i < UBound(ary1) + 1
                FHelp.ListBox3.Items.Add(ary1(i))
                i = i + 1
            Loop
            stringfrTx1 = My.Resources.strecke_EN
            ary1 = Split(stringfrTx1, vbCrLf)
            'Help
            FHelp.ListBox4.Items.Clear()
            i = 0
            Do While i < UBound(ary1) + 1
                FHelp.ListBox4.Items.Add(ary1(i))
                i = i + 1
            Loop

        End If
        make_labelsundboxform2()
        make_labelsundboxform4()
        ' Rebuilt on every language switch, before make_labelsundboxform1 sets the window texts.
        text_Version = "VELSADEX" + " vers. " + versionsnummer
        Text_plugin_name = "SK1"
        Call make_labelsundboxform1() 'Bezeichnungen übersetzen

    End Sub
    Private Sub make_labelsundboxform2() '
        Dim stringfrTx As String
        Dim ary() As String
        Dim i As Integer = 1


        stringfrTx = My.Resources.form2_enDE
        ary = Split(stringfrTx, vbCrLf)

        ' Same alternating layout as form1_enDE. These 7 reads need at least 14 lines.
        If DeutschToolStripMenuItem.Checked = True Then i = 0

        'Info
        info.Text = ary(i)
        i = i + 2
        info.Label1.Text = ary(i)
        i = i + 2
        info.Label2.Text = ary(i)
        i = i + 2
        info.Label3.Text = ary(i)
        i = i + 2
        info.Label4.Text = ary(i)
        i = i + 2
        info.Label5.Text = ary(i)
        i = i + 2
        info.Label6.Text = ary(i)

    End Sub
    Private Sub make_labelsundboxform4() '
        Dim stringfrTx As String
        Dim ary() As String
        Dim i As Integer = 1


        stringfrTx = My.Resources.form4_enDE
        ary = Split(stringfrTx, vbCrLf)

        ' Same alternating layout. These 9 reads need at least 18 lines, and Info4.ListView1 needs
        ' at least 7 columns.
        If DeutschToolStripMenuItem.Checked = True Then i = 0

        'Info4
        Info4.Text = ary(i)
        i = i + 2
        Info4.Label2.Text = ary(i)
        i = i + 2
        Info4.ListView1.Columns(0).Text = ary(i)
        i = i + 2
        Info4.ListView1.Columns(1).Text = ary(i)
        i = i + 2
        Info4.ListView1.Columns(2).Text = ary(i)
        i = i + 2
        Info4.ListView1.Columns(3).Text = ary(i)
        i = i + 2
        Info4.ListView1.Columns(4).Text = ary(i)
        i = i + 2
        Info4.ListView1.Columns(5).Text = ary(i)
        i = i + 2
        Info4.ListView1.Columns(6).Text = ary(i)
    End Sub
    Private Function LG(ByVal deutsch As String) As String
        Dim englisch As String = ""
        Dim idx As Integer = 0

        ' German is the key language, so German returns the text unchanged without a lookup.
        If DeutschToolStripMenuItem.Checked = True Then Return deutsch

        ' meldungen_de_en is read as pairs: German text at even index, English at the next. The
        ' first match wins. A text with no entry returns "", so that message appears blank in English.
        For idx = 0 To UBound(meldungen_de_en) Step 2
            If deutsch = meldungen_de_en(idx) Then
                englisch = meldungen_de_en(idx + 1) ' Text in Englisch
                Exit For
            End If
        Next
        Return englisch
    End Function

    Private Sub make_labelsundboxform1()
        Dim stringfrTxge As String
        Dim aryge() As String
        Dim ige As Integer = 1


        stringfrTxge = My.Resources.form1_enDE
        aryge = Split(stringfrTxge, vbCrLf)

        ' form1_enDE holds alternating lines: German at even index, English at the following odd
        ' one, one pair per control in exactly this order. These 84 reads need at least 168
        ' CRLF-separated lines. A control added here needs its pair inserted at the same place in
        ' the resource, or every later text shifts by one.
        If DeutschToolStripMenuItem.Checked = True Then ige = 0
        Me.Text = aryge(ige)
        ige = ige + 2
        MSIHilfe.Text = aryge(ige)
        ige = ige + 2
        MSIHilfe.ToolTipText = aryge(ige)
        ige = ige + 2
        AllgemeinToolStripMenuItem.Text = aryge(ige)
        ige = ige + 2
        OptionenToolStripMenuItem1.Text = aryge(ige)
        ige = ige + 2
        RFWToolStripMenuItem.Text = aryge(ige)
        ige = ige + 2
        StreckenToolStripMenuItem.Text = aryge(ige)
        ige = ige + 2
        OptionenToolStripMenuItem.Text = aryge(ige)
        ige = ige + 2
        OptionenToolStripMenuItem.ToolTipText = aryge(ige)
        ige = ige + 2
        FensterImmerImVordergrundToolStripMenuItem.Text = aryge(ige)
        ige = ige + 2
        AutomVerbindungToolStripMenuItem.Text = aryge(ige)
        ige = ige + 2
        FensterVorMBSToolStripMenuItem.Text = aryge(ige)
        ige = ige + 2
        AlleFahrspurenLöschenToolStripMenuItem.Text = aryge(ige)
        ige = ige + 2
        SpracheToolStripMenuItem.Text = aryge(ige)
        ige = ige + 2
        DeutschToolStripMenuItem.Text = aryge(ige)
        ige = ige + 2
        EnglischToolStripMenuItem.Text = aryge(ige)
        ige = ige + 2
        ToolStripComboBox1.ToolTipText = aryge(ige)
        ige = ige + 2
        MSIDisconnect.ToolTipText = aryge(ige)
        ige = ige + 2
        MSIConnect.ToolTipText = aryge(ige)
        ige = ige + 2
        Label2.Text = aryge(ige)
        ige = ige + 2
        Label4.Text = aryge(ige)
        ige = ige + 2
        Label8.Text = aryge(ige)
        ige = ige + 2
        Label3.Text = aryge(ige)
        ige = ige + 2
        Label15.Text = aryge(ige)
        ige = ige + 2
        CheckBox4.Text = aryge(ige)
        ige = ige + 2
        Label16.Text = aryge(ige)
        ige = ige + 2
        Label9.Text = aryge(ige)
        ige = ige + 2
        Label7.Text = aryge(ige)
        ige = ige + 2
        CheckBox2.Text = aryge(ige)
        ige = ige + 2
        CheckBox1.Text = aryge(ige)
        ige = ige + 2
        Label12.Text = aryge(ige)
        ige = ige + 2
        IstNachSoll.Text = aryge(ige)
        ige = ige + 2
        All_Soll_Setzen.Text = aryge(ige)
        ige = ige + 2
        Streckenfenster.Text = aryge(ige)
        ige = ige + 2
        Eintrag_aendern1.Text = aryge(ige)
        ige = ige + 2
        Eintrag_delete2.Text = aryge(ige)
        ige = ige + 2
        Liste_Speichern1.Text = aryge(ige)
        ige = ige + 2
        Liste_Neu_Laden1.Text = aryge(ige)
        ige = ige + 2
        List_delete.Text = aryge(ige)
        ige = ige + 2
        All_RFW_Setzen.Text = aryge(ige)
        ige = ige + 2
        Strte_Strecke.Text = aryge(ige)
        ige = ige + 2
        Stoppe_Strecke.Text = aryge(ige)
        ige = ige + 2
        Alle_strecken_Starten.Text = aryge(ige)
        ige = ige + 2
        Alle_strecken_Stoppen.Text = aryge(ige)
        ige = ige + 2
        Button11.Text = aryge(ige)
        ige = ige + 2
        FahrSpurAnzeigen.Text = aryge(ige)
        ige = ige + 2
        Button10.Text = aryge(ige)
        ige = ige + 2
        Button17.Text = aryge(ige)
        ige = ige + 2
        Button16.Text = aryge(ige)
        ige = ige + 2
        Button1.Text = aryge(ige)
        ige = ige + 2
        Button6.Text = aryge(ige)
        ige = ige + 2
        Neue_strecke_erstellen.Text = aryge(ige)
        ige = ige + 2
        Strecken_Edit.Text = aryge(ige)
        ige = ige + 2
        Strecken_Löschen.Text = aryge(ige)
        ige = ige + 2
        Weichen_Liste_bearbeiten.Text = aryge(ige)
        ige = ige + 2
        Strecken_Speichern.Text = aryge(ige)
        ige = ige + 2
        Strecken_laden.Text = aryge(ige)
        ige = ige + 2
        Button3.Text = aryge(ige)
        ige = ige + 2
        wlsetzen.Text = aryge(ige)
        ige = ige + 2
        Button9.Text = aryge(ige)
        ige = ige + 2
        Hinzufügen.Text = aryge(ige)
        ige = ige + 2
        wl_löschen.Text = aryge(ige)
        ige = ige + 2
        Button5.Text = aryge(ige)
        ige = ige + 2
        Button4.Text = aryge(ige)
        ige = ige + 2
        Neu_einlesen_lok_kamera.Text = aryge(ige)
        ige = ige + 2
        Button2.Text = aryge(ige)
        ige = ige + 2
        Setze_Lok_Tempo.Text = aryge(ige)
        ige = ige + 2
        ListView1.Columns(0).Text = aryge(ige)
        ige = ige + 2
        ListView1.Columns(1).Text = aryge(ige)
        ige = ige + 2
        ListView1.Columns(2).Text = aryge(ige)
        ige = ige + 2
        ListView1.Columns(3).Text = aryge(ige)
        ige = ige + 2
        ListView2.Columns(0).Text = aryge(ige)
        ige = ige + 2
        ListView2.Columns(1).Text = aryge(ige)
        ige = ige + 2
        ListView2.Columns(2).Text = aryge(ige)
        ige = ige + 2
        ListView2.Columns(3).Text = aryge(ige)
        ige = ige + 2
        ListView2.Columns(4).Text = aryge(ige)
        ige = ige + 2
        ListView2.Columns(5).Text = aryge(ige)
        ige = ige + 2
        ListView2.Columns(6).Text = aryge(ige)
        ige = ige + 2
        ListView2.Columns(7).Text = aryge(ige)
        ige = ige + 2
        ListView3.Columns(0).Text = aryge(ige)
        ige = ige + 2
        ListView3.Columns(1).Text = aryge(ige)
        ige = ige + 2
        msgbox2.Button2.Text = aryge(ige)
        ige = ige + 2
        msgbox2.Button3.Text = aryge(ige)
        ige = ige + 2
        msgbox2.Button1.Text = aryge(ige)
    End Sub
    Private Function msgbox1(ByVal prompt As String, ByVal buttons As Integer, ByVal title As String) As Integer
        ' msgbox_antwort is cleared before the modal dialog. The caller gets 0 unless msgbox2 writes
        ' a result while it is open.
        msgbox_antwort = 0
        msgbox2.Text = title
        msgbox2.Label1.Text = prompt

        ' Only vbYesNoCancel shows Button1, the third choice; every other style hides it.
        If buttons = vbYesNoCancel Then ' Löschen soll nur wählbar sein
            msgbox2.Button1.Visible = True ' delete
        Else
            msgbox2.Button1.Visible = False
        End If
        msgbox2.ShowDialog()
        Return msgbox_antwort
    End Function
    ''' <summary>
    ''' Fills Info4 with one row for each occurrence of the selected track's designation in column 6
    ''' of ListView2, then shows Info4. name1_selekt is the only input, and an empty value leaves
    ''' Info4 unchanged.
    ''' </summary>
    Sub berechne_info()
        Dim i, p, idx, idy, farbe As Integer
        Dim markierung As String = name1_selekt ' 
        If markierung = "" Then Exit Sub
        Info4.ListView1.Items.Clear()
        i = markierung.Length()
        ' After the 7-character prefix the name must read digits, "#", digits, "T". For
        ' "VELSADEX2#34T..." this gives idx_x 12 and idx_y 34. InStr is 1-based and Substring is
        ' 0-based, hence the length p - 1 and Substring(p) to start after the "#". A name without
        ' "#" or a later "T" makes Substring throw.
        markierung = markierung.Substring(7, i - 7) 'rausschneiden: T0R__S__SX##__T_R____S
        p = InStr(markierung, "#")
        Dim idx_x As Integer = CInt((markierung.Substring(0, p - 1)))
        markierung = markierung.Substring(p, markierung.Length() - p)
        p = InStr(markierung, "T")
        Dim idx_y As Integer = CInt(markierung.Substring(0, p - 1))
        Dim gleis = Alle_schienen1(idx_x, idx_y) ' bezeichnung der Schiene
        Info4.Label1.Text = gleis
        idy = 0
        p = 0
        Dim p1, p2, p3 As Integer
        Dim liste, spalte6_rest, next_gleis, zeit As String
        For i = 0 To ListView2.Items.Count - 1
            Debug.Print(i)
            If p = 0 Then
                spalte6_rest = ListView2.Items(i).SubItems(6).Text
                p = InStr(spalte6_rest, gleis)
                p2 = p
            Else
                ' On the iteration after a hit, i is stepped back to the row that had the hit. The
                ' search then goes on in the rest of that row's column 6 text, so each further
                ' occurrence gets its own Info4 row.
                i = i - 1
                ' The remainder is cut just after the first character of the previous hit. Adding
                ' the new offset to p keeps p the 1-based position in the full column text.
                spalte6_rest = spalte6_rest.Substring(p2, spalte6_rest.Length() - p2)
                p2 = InStr(spalte6_rest, gleis) ' suche ob und wo
                Debug.Print(p2)
                Debug.Print(spalte6_rest)
                If p2 > 0 Then
                    p = p + p2
                Else
                    p = 0
                End If
            End If
            liste = ListView2.Items(i).SubItems(6).Text
            If p > 0 Then
                p1 = 0
                idx = 0
                next_gleis = ""
                p3 = 0
                ' Counts the comma-terminated entries passed until the cut text reaches position
                ' p. idx - 1 is then the 0-based position of the track in the list. Example:
                ' "A,B,X,C," with gleis "X" gives p 5, three commas passed, so idx is 2.
                While p1 < p
                    p3 = InStr(liste, ",")  ' suche ob und wo
                    If p3 > 0 Then
                        liste = liste.Substring(p3, liste.Length() - p3)    ' nimm alles ab p3
                        next_gleis = liste.Split(","c)(0)  ' nimm bis vors nächste , (leer nach dem letzten)
                        idx = idx + 1
                    Else
                        Exit While
                    End If
                    p1 = p1 + p3
                End While
                If idx > 0 Then
                    idx = idx - 1 'Pos in Liste idx ist gleich Anzahl
                End If
                ' From 4 infos die zum Zuschalten der Schiene benötigt werden
                ' # Listencounter, # R, # S, ## Bezeichnung , # Anz. wls, # wls
                Info4.ListView1.Items.Add(ListView2.Items(i).Text) 'id 0
                ' Items(idy) is the row just added, because the list is cleared at the start and
                ' idy counts only added rows. The column order here must match the seven headings
                ' set in make_labelsundboxform4.
                Info4.ListView1.Items(idy).SubItems.Add(ListView2.Items(i).SubItems(1).Text) 'idx=1
                Info4.ListView1.Items(idy).SubItems.Add(ListView2.Items(i).SubItems(2).Text) 'idx=2
                Info4.ListView1.Items(idy).SubItems.Add(CStr(idx))  'idx=3
                ' die letzte Spalte ist notwendig, sollte aber idx=?entsprechen
                liste = ListView2.Items(i).SubItems(7).Text
                If liste.Length() > 1 Then
                    p1 = 0
                    zeit = ""
                    p3 = 0
                    ' Column 7 is read as a comma-terminated list parallel to column 6, taking the
                    ' entry at position idx. If the list ends sooner, the last entry read is kept.
                    While liste.Length > 0 'Zuerst #
                        p3 = InStr(liste, ",")  ' suche ob und wo
                        If p3 = 0 Then
                            Exit While
                        End If
                        zeit = liste.Substring(0, p3 - 1) 'bis vor ,
                        liste = liste.Substring(p3, liste.Length() - p3) 'ab ,
                        If p1 = idx Then
                            Exit While
                        End If
                        p1 = p1 + 1
                    End While
                End If
                ' The entry is stored in tenths, so "125" shows as 12.5. CStr follows the current
                ' culture, and both language handlers give it a "." separator.
                zeit = CStr(CInt(zeit) / 10) ' muss um eine Stelle nach links verrückt werden 
                Info4.ListView1.Items(idy).SubItems.Add(zeit)  'idx=4
                Info4.ListView1.Items(idy).SubItems.Add(CStr(i))  'idx=5
                Info4.ListView1.Items(idy).SubItems.Add(next_gleis) ' idx=6
                ' Wechsel Farbe
                farbe = CInt(ListView2.Items(i).SubItems(5).Text)  'RGB (255, 255, 0)
                ' FromWin32 reads red from the low byte and blue from the third byte. 65535 is red
                ' 255, green 255, blue 0.
                Dim cinfoback As System.Drawing.Color = System.Drawing.ColorTranslator.FromWin32(farbe)
                Info4.ListView1.Items(idy).SubItems(0).ForeColor = cinfoback
                idy = idy + 1
            End If
        Next
        Info4.ListView1.Update()
        Info4.ListView1.Show()
        Info4.Update()
        Info4.Show()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
