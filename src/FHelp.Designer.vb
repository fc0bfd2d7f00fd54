<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FHelp
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FHelp))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BOK = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.ListBox4 = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.PeachPuff
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(396, 232)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.Visible = False
        '
        'BOK
        '
        Me.BOK.Location = New System.Drawing.Point(413, 274)
        Me.BOK.Name = "BOK"
        Me.BOK.Size = New System.Drawing.Size(49, 23)
        Me.BOK.TabIndex = 66
        Me.BOK.Text = "ok"
        Me.BOK.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.Color.PeachPuff
        Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Items.AddRange(New Object() {"Allgemein:", "", "Dieses PlugIn verwaltet ihre Weichen und Strecken.", "", "1. Szenario:", "Sie wollen nur Fahrstrecken überwachen", "Sie können dann direkt Neue Strecken erstellen.", """Fahrspur mit aufnehmen"" aktivieren", "Dann auf Startbutton klicken ", "jetzt auf ""ja"" klicken und im MBS auf ""Animation starten"" klicken.", "Möglichst gleichzeitig (um die Zeiten für die Loks richtig zu erfassen).", "Wenn Anlage durchgefahren ist, auf Stop klicken.", "Einlesen der Strecke fertig.", "Jetzt können die Strecken gespeichert werden", "(Beim nächsten Start werden sie wieder automatisch eingelesen).", "Jetzt können für einzelne / mehrere Fahrspuren,", "Fahrspurmarkierungen gesetzt werden.", "(anzeige welche Gleise von welcher lok benutzt werden)", "Anklicken solcher öffnet das Info Fenster.", "", "2.Szenario", "Sie wollen neue Strecken auf der Anlage austesten,", "oder ohne Ereignisverwaltung erstellen.", "Dafür gibt es zur Streckenverwaltung die Weichen liste für die Strecke,", "sowie die Lok Steuerung zur Auswahl Lok und Tempo.", "", "3.Szenario", "Sie wollen Weichen verwalten und / oder sie als", "Rückfallweichen verwalten.", "Dafür steht die Weichen liste RFW zur Verfügung.", "", "4.Szenario", "Sie wollen nur frei herumfahren mit Tastatur/Joystick/Pad.", "Dafür steht die Lok Steuerung zur Verfügung", "mit Peiltasten oder Joystick können Tempo, und vor der Lok liegende ", "Weichen gestellt werden.", "", "", "Verwaltung der Weichen.", "Alle Weichen werden eingelesen.", "Der soll Zustand kann gesetzt und gespeichert werden.", "So habt ihr immer die gleichen Weichenstellungen vorrätig,", "und das für jede Anlage.", "Weichen können auch als Rückfallweichen gesetzt werden.", "", "Ihr könnt eure Fahrstrecken für jede Anlage ", "abspeichern, laden, anzeigen, Starten und Stoppen. ", "", "Speichern, Löschen, Einlesen:", "Alles wird beim Beenden gespeichert.", "Und beim starten wieder eingelesen.", "Dateipfad ist der PlugIn Ordner.", "Es wird für jede Anlage separat gespeichert.", "", "ACHTUNG PlugIns erfordert Häkchen bei", """Weichen freischalten"" unter"" Lok Eigenschaften"".", "Dieses ist nicht unbedingt erforderlich.", "Es vereinfacht aber die Streckenführung,", "da nicht alle Weichen gestellt werden müssen.", "", "", "RFW = Rückfallweichen", "", " Das sind Weichen mit eingebauter Feder.", " Diese halten die Weiche immer ", " in der eingestellten Position.", " Vorteil: ", " Bei einer Fahrstrecke brauchen diese Weichen nicht gestellt werden.", " Das bedeutet weniger Aufwand bei der Simulation.", " Strecken Listen brauchen diese Weichen nicht umstellen.", " ""Weichen freischalten"" übernimmt das Umschalten, ", "  wenn  die Lok über die Weiche fährt.", " Danach werden die RFW Weichen wieder zurückgestellt, in ihrem", " soll Zustand.", "", "Unter Locksteuerung ", "Geschwindigkeit kann mit Pfeiltasten gesteuert werden", "Geschwindigkeitsangabe in km/h", "", "Kameras können gewählt werden. (vor Platte sitzend, Verfolger Kamera, Lok Kamera...)", "", "Mit  Joystick  = Wahl der Lockstrecke und Geschwindigkeit, ", "sowie Weichenstellung.", "", "Links/rechts = Geschwindigkeit", "Hoch = weiche = 0", "runter = weiche =1", "Geht auch mit den Pfeiltasten der Tastatur."})
        Me.ListBox1.Location = New System.Drawing.Point(8, 8)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(454, 260)
        Me.ListBox1.TabIndex = 68
        '
        'ListBox2
        '
        Me.ListBox2.BackColor = System.Drawing.Color.PeachPuff
        Me.ListBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Items.AddRange(New Object() {" Optionen:", "", "Im Menü ? Optionen ? Fenster immer im Vordergrund", "", " Standard Einstellung ist eingeschaltet.", " Fenster wird immer im Vordergrund gehalten.", " Ohne Häkchen:", " Fenster wird wie alle Fenster behandelt.", "", "Im Menü ? Optionen ? Beim Start Automatisch verbinden", " ", " Standard Einstellung ist eingeschaltet.", " Es wird eine Automatische Verbindung zum Hauptprogramm hergestellt.", " Ohne Häkchen: Keine Verbindung. ", " Verbindung muss mit Icon ""Schnittstelle Verbindung aufbauen""", "", "Im Menü ? Optionen ? Fenster vor MBS (alle 3sec)", "", " Standard Einstellung ist ausgeschaltet.", " An: Fenster wird alle 3 Sekunden. in den Vordergrund geholt", "", "Im Menü ? Optionen ? Alle Fahrspuren löschen", "löscht sämtliche Fahrspuren auf der Anlage", "", "Im Menu Hilfe  HilfeDateien", "100%  = Transparenz wählen", "", "Sprache Deutsch/englisch wird automatisch erkannt", "", "Fenster können Maximiert ,Minnimiert, verschoben und gescrollt werden.", "Alle Fensterpositionen sowie Fensterzustände ", "werden beim Verlassen des PlugIns abgespeichert.", "Und beim Starten wieder eingeladen."})
        Me.ListBox2.Location = New System.Drawing.Point(8, 8)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(454, 260)
        Me.ListBox2.TabIndex = 69
        '
        'ListBox3
        '
        Me.ListBox3.BackColor = System.Drawing.Color.PeachPuff
        Me.ListBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.Items.AddRange(New Object() {"RFW = Rückfallweichen", "", "Hier verwaltet ihr eure Weichen.", "", "Weichen Name = Es wird der verwendete Weichenname eingetragen.", "Es dürfen KEINE Weichennamen doppelt vergeben werden.", "", "ist            = Schaltzustand der weiche", "RFW = ja       =(wird als Rückfallweiche behandelt)", "RFW = Nein     =(wird nicht als Rückfallweiche behandelt)", "RFW = Neu      =(neue Weiche wurde hinzugefügt)", "RFW = Old      =(Weiche nicht mehr vorhanden)", "soll           = Standard Schaltzustand der Weiche", "                 Grundzustand (beim starten der Anlage)  ", "                 Bei RFW = Sollzustand der weiche "})
        Me.ListBox3.Location = New System.Drawing.Point(8, 8)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(454, 260)
        Me.ListBox3.TabIndex = 70
        '
        'ListBox4
        '
        Me.ListBox4.BackColor = System.Drawing.Color.PeachPuff
        Me.ListBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox4.FormattingEnabled = True
        Me.ListBox4.Items.AddRange(New Object() {"Strecken:", "ACHTUNG: Jedes Gleis muss einen anderen Namen haben.", "Plugin ""Gleis Setz Tool"" kann Gleise nummerieren.", "------------------------------------------------------", "Anleitung Streckenerstellung:", """Neue Strecke"" anklicken und Namen eingeben", "Strecke auswählen", "Lok Steuerung wählen - Lok auswählen - Tempo wählen und dann ", "klick auf ""für ausgewählte strecke setzen"".", "Wenn Tempo/Lok von MBS und Ereignisverwaltung verwaltet werden soll dann bei Tempo auf NEIN klicken.", "", "Weichen listen müssen nicht erstellt werden. ", "", """Weicheinliste Bearbeiten"" anklicken ", "In """"Weichen Liste RFW"""" Weiche oder auf Anlage anklicken.", "Button ""Weiche hinzufügen"" klicken und Schaltstellung eingeben.", "Vorgang wiederholen bis alle weichen für diese Strecke eingetragen sind.", "  Anmerkung:", "      Bitte die in richtige Reihenfolge eingeben (werden der Reihe nach abgearbeitet. ", "      und dann wieder beginnend von vorne).", "      Weichen die nicht gestellt werden müssen (weichen die immer in Grundstellung bleiben)", "      oder Weichen die von Lok (Lockeigenschaften -> ""Weichen freischalten"")", "      umgestellt werden, brauchen nicht angegeben werden. ", "       Wenn als RFW Weiche gekennzeichnet, wird sie auch automatisch zurückgestellt.", "", "Strecke auswählen", "klick auf ""für ausgewählte strecke setzen""", "Fertig", "------------------------------------------------------", "Strecken Liste:", "Name             = eigener Name der strecke", "Lok              = Standard Lok für diese Strecken", "Tempo            = Geschwindigkeit der Lok", "                 = oder ""MBS"" Tempo wird von MBS übernommen", "Weicheinliste    = Eine Liste von Weichen und ", "                   deren Schaltstellung für die Fahrstrecke", "Streckenliste    = alle Gleise von der Strecke", "Spur             = alle zeitstempel Für Gleise der Strecke", "Farbe            = Farbe der Strecke", "-------------------------------------------------------", "Wenn Markierung selektiert / ausgewählt ist kann Button Info", "angeklickt werden. Es Öffnet Info Fenster mit ", "Infos zu dem Gleis", "", "-Info Fenster-" & Global.Microsoft.VisualBasic.ChrW(9), "Gleisname      = Der Gleis Name", "gelistet wird dann:  ", "Streckenname   = Namen der Strecken die sich auf dem Gleis befindet ", "Lok            = zugehörige Lok", "Tempo          = zugehöriges Tempo der Lok", "posi           = Gleisposition der Strecke", "Zeit           = Zeit (zeit die seit Start der Strecke vergangen ist. ", "                 Kollisionskontrolle wenn mehrere Loks fahren )", "Next gleis     = Nächstes Gleis das von der Lok befahren wird (Fahrrichtung)", "---------------------------------------------------------", "Graph = Diagramm der Fahrstrecken über Zeit und Gleise.", "", "Die Fahrspur kann  an und aus geschaltet werden.", "Die Farbe kann geändert werden. ", "", "Und im Optionsmenü können alle Fahrspurmarkierungen", "auf der Anlage gelöscht werden.", Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "   ", "Unter Locksteuerung ", "Geschwindigkeit kann mit Pfeiltasten gesteuert werden", "Geschwindigkeitsangabe in km/h", "", "Kameras können gewählt werden. (vor Platte sitzend, Verfolger Kamera, Lok Kamera...)"})
        Me.ListBox4.Location = New System.Drawing.Point(8, 8)
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.Size = New System.Drawing.Size(454, 260)
        Me.ListBox4.TabIndex = 71
        '
        'FHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(466, 300)
        Me.Controls.Add(Me.ListBox4)
        Me.Controls.Add(Me.ListBox3)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(100, 100)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FHelp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FHelp"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BOK As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
End Class
