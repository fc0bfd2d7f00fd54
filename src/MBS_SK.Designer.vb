Partial Class MBS_SK
    Inherits System.Windows.Forms.Form


    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"", ""}, -1, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 8.25!))
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MBS_SK))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MSIConnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.MSIDisconnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FensterImmerImVordergrundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomVerbindungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FensterVorMBSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlleFahrspurenLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpracheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeutschToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglischToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MSIHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllgemeinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RFWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StreckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.w_name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.w_zustand = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.rfw = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.rfw_zustand = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Liste_Speichern1 = New System.Windows.Forms.Button()
        Me.Liste_Neu_Laden1 = New System.Windows.Forms.Button()
        Me.Eintrag_delete2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Eintrag_aendern1 = New System.Windows.Forms.Button()
        Me.List_delete = New System.Windows.Forms.Button()
        Me.All_Soll_Setzen = New System.Windows.Forms.Button()
        Me.All_RFW_Setzen = New System.Windows.Forms.Button()
        Me.Streckenfenster = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Neue_strecke_erstellen = New System.Windows.Forms.Button()
        Me.Strecken_laden = New System.Windows.Forms.Button()
        Me.Strecken_Speichern = New System.Windows.Forms.Button()
        Me.Strecken_Löschen = New System.Windows.Forms.Button()
        Me.Strecken_Edit = New System.Windows.Forms.Button()
        Me.Alle_strecken_Stoppen = New System.Windows.Forms.Button()
        Me.Alle_strecken_Starten = New System.Windows.Forms.Button()
        Me.Strte_Strecke = New System.Windows.Forms.Button()
        Me.Stoppe_Strecke = New System.Windows.Forms.Button()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.S_Name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Gestartet = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Fahrspur = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Fahrspur_anzeige = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Neu_einlesen_lok_kamera = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.kameraauswahl = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Setze_Lok_Tempo = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LokAuswahl = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Weichen_Liste_bearbeiten = New System.Windows.Forms.Button()
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.weichen_name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.stand = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.wlsetzen = New System.Windows.Forms.Button()
        Me.Hinzufügen = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.wl_löschen = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Alle_Weichen_ist_setzen = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.IstNachSoll = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.FahrSpurAufnehmen = New System.Windows.Forms.CheckBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.FahrSpurAnzeigen = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.stopuhr = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MSIConnect, Me.MSIDisconnect, Me.OptionenToolStripMenuItem, Me.MSIHilfe, Me.ToolStripComboBox1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.ShowItemToolTips = True
        Me.MenuStrip1.Size = New System.Drawing.Size(1290, 27)
        Me.MenuStrip1.TabIndex = 63
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MSIConnect
        '
        Me.MSIConnect.Image = My.Resources.Resources.connect
        Me.MSIConnect.Name = "MSIConnect"
        Me.MSIConnect.Size = New System.Drawing.Size(32, 24)
        Me.MSIConnect.ToolTipText = "Schnittstelle Verbindung aufbauen"
        Me.MSIConnect.Visible = False
        '
        'MSIDisconnect
        '
        Me.MSIDisconnect.Image = My.Resources.Resources.disconnect
        Me.MSIDisconnect.Name = "MSIDisconnect"
        Me.MSIDisconnect.Size = New System.Drawing.Size(32, 24)
        Me.MSIDisconnect.ToolTipText = "Schnittstelle Verbindung trennen"
        Me.MSIDisconnect.Visible = False
        '
        'OptionenToolStripMenuItem
        '
        Me.OptionenToolStripMenuItem.Checked = True
        Me.OptionenToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OptionenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FensterImmerImVordergrundToolStripMenuItem, Me.AutomVerbindungToolStripMenuItem, Me.FensterVorMBSToolStripMenuItem, Me.AlleFahrspurenLöschenToolStripMenuItem, Me.SpracheToolStripMenuItem})
        Me.OptionenToolStripMenuItem.Name = "OptionenToolStripMenuItem"
        Me.OptionenToolStripMenuItem.Size = New System.Drawing.Size(69, 23)
        Me.OptionenToolStripMenuItem.Text = "Optionen"
        '
        'FensterImmerImVordergrundToolStripMenuItem
        '
        Me.FensterImmerImVordergrundToolStripMenuItem.Checked = True
        Me.FensterImmerImVordergrundToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FensterImmerImVordergrundToolStripMenuItem.Name = "FensterImmerImVordergrundToolStripMenuItem"
        Me.FensterImmerImVordergrundToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FensterImmerImVordergrundToolStripMenuItem.Text = "Fenster immer im Vordergrund"
        '
        'AutomVerbindungToolStripMenuItem
        '
        Me.AutomVerbindungToolStripMenuItem.Checked = True
        Me.AutomVerbindungToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutomVerbindungToolStripMenuItem.Name = "AutomVerbindungToolStripMenuItem"
        Me.AutomVerbindungToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.AutomVerbindungToolStripMenuItem.Text = "Beim Start Autom.Verbinden"
        '
        'FensterVorMBSToolStripMenuItem
        '
        Me.FensterVorMBSToolStripMenuItem.Checked = True
        Me.FensterVorMBSToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FensterVorMBSToolStripMenuItem.Name = "FensterVorMBSToolStripMenuItem"
        Me.FensterVorMBSToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FensterVorMBSToolStripMenuItem.Text = "Fenster vor MBS (alle 3sec)"
        '
        'AlleFahrspurenLöschenToolStripMenuItem
        '
        Me.AlleFahrspurenLöschenToolStripMenuItem.Name = "AlleFahrspurenLöschenToolStripMenuItem"
        Me.AlleFahrspurenLöschenToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.AlleFahrspurenLöschenToolStripMenuItem.Text = "Alle Fahrspuren löschen"
        '
        'SpracheToolStripMenuItem
        '
        Me.SpracheToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeutschToolStripMenuItem, Me.EnglischToolStripMenuItem})
        Me.SpracheToolStripMenuItem.Name = "SpracheToolStripMenuItem"
        Me.SpracheToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.SpracheToolStripMenuItem.Text = "Sprache"
        '
        'DeutschToolStripMenuItem
        '
        Me.DeutschToolStripMenuItem.Name = "DeutschToolStripMenuItem"
        Me.DeutschToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.DeutschToolStripMenuItem.Text = "Deutsch"
        '
        'EnglischToolStripMenuItem
        '
        Me.EnglischToolStripMenuItem.Name = "EnglischToolStripMenuItem"
        Me.EnglischToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.EnglischToolStripMenuItem.Text = "Englisch"
        '
        'MSIHilfe
        '
        Me.MSIHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllgemeinToolStripMenuItem, Me.OptionenToolStripMenuItem1, Me.RFWToolStripMenuItem, Me.StreckenToolStripMenuItem, Me.InfoToolStripMenuItem})
        Me.MSIHilfe.Name = "MSIHilfe"
        Me.MSIHilfe.Size = New System.Drawing.Size(44, 23)
        Me.MSIHilfe.Text = "Hilfe"
        Me.MSIHilfe.ToolTipText = "Hilfe anzeigen"
        '
        'AllgemeinToolStripMenuItem
        '
        Me.AllgemeinToolStripMenuItem.Name = "AllgemeinToolStripMenuItem"
        Me.AllgemeinToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.AllgemeinToolStripMenuItem.Text = "Allgemein"
        '
        'OptionenToolStripMenuItem1
        '
        Me.OptionenToolStripMenuItem1.Name = "OptionenToolStripMenuItem1"
        Me.OptionenToolStripMenuItem1.Size = New System.Drawing.Size(153, 22)
        Me.OptionenToolStripMenuItem1.Text = "Optionen"
        '
        'RFWToolStripMenuItem
        '
        Me.RFWToolStripMenuItem.Name = "RFWToolStripMenuItem"
        Me.RFWToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.RFWToolStripMenuItem.Text = "Rückfallweiche"
        '
        'StreckenToolStripMenuItem
        '
        Me.StreckenToolStripMenuItem.Name = "StreckenToolStripMenuItem"
        Me.StreckenToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.StreckenToolStripMenuItem.Text = "Strecken"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.InfoToolStripMenuItem.Text = "Info"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.AutoSize = False
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"10%", "20%", "30%", "40%", "50%", "60%", "70%", "80%", "90%", "100%"})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(50, 23)
        Me.ToolStripComboBox1.Text = "100%"
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.w_name, Me.w_zustand, Me.rfw, Me.rfw_zustand})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.ListView1.Location = New System.Drawing.Point(8, 66)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(275, 237)
        Me.ListView1.TabIndex = 4
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'w_name
        '
        Me.w_name.Text = "Weichen Name"
        Me.w_name.Width = 137
        '
        'w_zustand
        '
        Me.w_zustand.Text = "ist"
        Me.w_zustand.Width = 31
        '
        'rfw
        '
        Me.rfw.Text = "RFW"
        Me.rfw.Width = 46
        '
        'rfw_zustand
        '
        Me.rfw_zustand.Text = "soll"
        Me.rfw_zustand.Width = 43
        '
        'Liste_Speichern1
        '
        Me.Liste_Speichern1.Location = New System.Drawing.Point(289, 183)
        Me.Liste_Speichern1.Name = "Liste_Speichern1"
        Me.Liste_Speichern1.Size = New System.Drawing.Size(161, 23)
        Me.Liste_Speichern1.TabIndex = 64
        Me.Liste_Speichern1.Text = "Liste in Datei Speichern"
        Me.Liste_Speichern1.UseVisualStyleBackColor = True
        '
        'Liste_Neu_Laden1
        '
        Me.Liste_Neu_Laden1.Location = New System.Drawing.Point(289, 212)
        Me.Liste_Neu_Laden1.Name = "Liste_Neu_Laden1"
        Me.Liste_Neu_Laden1.Size = New System.Drawing.Size(161, 23)
        Me.Liste_Neu_Laden1.TabIndex = 68
        Me.Liste_Neu_Laden1.Text = "Neu Laden/einlesen"
        Me.Liste_Neu_Laden1.UseVisualStyleBackColor = True
        '
        'Eintrag_delete2
        '
        Me.Eintrag_delete2.Location = New System.Drawing.Point(289, 124)
        Me.Eintrag_delete2.Name = "Eintrag_delete2"
        Me.Eintrag_delete2.Size = New System.Drawing.Size(161, 23)
        Me.Eintrag_delete2.TabIndex = 70
        Me.Eintrag_delete2.Text = "Eintrag löschen"
        Me.Eintrag_delete2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label2.Location = New System.Drawing.Point(8, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(232, 20)
        Me.Label2.TabIndex = 72
        Me.Label2.Text = "Weichen Liste + Rückfallweiche"
        '
        'Eintrag_aendern1
        '
        Me.Eintrag_aendern1.Location = New System.Drawing.Point(289, 95)
        Me.Eintrag_aendern1.Name = "Eintrag_aendern1"
        Me.Eintrag_aendern1.Size = New System.Drawing.Size(161, 23)
        Me.Eintrag_aendern1.TabIndex = 76
        Me.Eintrag_aendern1.Text = "Eintrag Ändern"
        Me.Eintrag_aendern1.UseVisualStyleBackColor = True
        '
        'List_delete
        '
        Me.List_delete.Location = New System.Drawing.Point(289, 241)
        Me.List_delete.Name = "List_delete"
        Me.List_delete.Size = New System.Drawing.Size(161, 23)
        Me.List_delete.TabIndex = 77
        Me.List_delete.Text = "Liste und Datei löschen"
        Me.List_delete.UseVisualStyleBackColor = True
        '
        'All_Soll_Setzen
        '
        Me.All_Soll_Setzen.Location = New System.Drawing.Point(124, 304)
        Me.All_Soll_Setzen.Name = "All_Soll_Setzen"
        Me.All_Soll_Setzen.Size = New System.Drawing.Size(89, 36)
        Me.All_Soll_Setzen.TabIndex = 78
        Me.All_Soll_Setzen.Text = "Alle Weichen mit soll setzen"
        Me.All_Soll_Setzen.UseVisualStyleBackColor = True
        '
        'All_RFW_Setzen
        '
        Me.All_RFW_Setzen.Location = New System.Drawing.Point(214, 304)
        Me.All_RFW_Setzen.Name = "All_RFW_Setzen"
        Me.All_RFW_Setzen.Size = New System.Drawing.Size(89, 36)
        Me.All_RFW_Setzen.TabIndex = 87
        Me.All_RFW_Setzen.Text = "Alle Weichen RFW"
        Me.All_RFW_Setzen.UseVisualStyleBackColor = True
        '
        'Streckenfenster
        '
        Me.Streckenfenster.BackColor = System.Drawing.Color.Khaki
        Me.Streckenfenster.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Streckenfenster.Location = New System.Drawing.Point(359, 66)
        Me.Streckenfenster.Name = "Streckenfenster"
        Me.Streckenfenster.Size = New System.Drawing.Size(91, 23)
        Me.Streckenfenster.TabIndex = 90
        Me.Streckenfenster.Text = "StreckenListe"
        Me.Streckenfenster.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(211, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(239, 13)
        Me.Label6.TabIndex = 119
        Me.Label6.Text = """Weichen freischalten"" unter Lok Eigenschaften."
        Me.Label6.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(198, 13)
        Me.Label5.TabIndex = 118
        Me.Label5.Text = "ACHTUNG Plugin erfordert Häkchen bei"
        Me.Label5.Visible = False
        '
        'Neue_strecke_erstellen
        '
        Me.Neue_strecke_erstellen.Location = New System.Drawing.Point(831, 95)
        Me.Neue_strecke_erstellen.Name = "Neue_strecke_erstellen"
        Me.Neue_strecke_erstellen.Size = New System.Drawing.Size(155, 23)
        Me.Neue_strecke_erstellen.TabIndex = 139
        Me.Neue_strecke_erstellen.Text = "Neue Strecke"
        Me.Neue_strecke_erstellen.UseVisualStyleBackColor = True
        '
        'Strecken_laden
        '
        Me.Strecken_laden.Location = New System.Drawing.Point(831, 249)
        Me.Strecken_laden.Name = "Strecken_laden"
        Me.Strecken_laden.Size = New System.Drawing.Size(155, 23)
        Me.Strecken_laden.TabIndex = 128
        Me.Strecken_laden.Text = "Strecken aus Datei laden"
        Me.Strecken_laden.UseVisualStyleBackColor = True
        '
        'Strecken_Speichern
        '
        Me.Strecken_Speichern.Location = New System.Drawing.Point(831, 220)
        Me.Strecken_Speichern.Name = "Strecken_Speichern"
        Me.Strecken_Speichern.Size = New System.Drawing.Size(155, 23)
        Me.Strecken_Speichern.TabIndex = 127
        Me.Strecken_Speichern.Text = "Strecken in Datei Speichern"
        Me.Strecken_Speichern.UseVisualStyleBackColor = True
        '
        'Strecken_Löschen
        '
        Me.Strecken_Löschen.Location = New System.Drawing.Point(831, 153)
        Me.Strecken_Löschen.Name = "Strecken_Löschen"
        Me.Strecken_Löschen.Size = New System.Drawing.Size(155, 23)
        Me.Strecken_Löschen.TabIndex = 130
        Me.Strecken_Löschen.Text = "Strecke Löschen"
        Me.Strecken_Löschen.UseVisualStyleBackColor = True
        '
        'Strecken_Edit
        '
        Me.Strecken_Edit.Location = New System.Drawing.Point(831, 124)
        Me.Strecken_Edit.Name = "Strecken_Edit"
        Me.Strecken_Edit.Size = New System.Drawing.Size(155, 23)
        Me.Strecken_Edit.TabIndex = 129
        Me.Strecken_Edit.Text = "StreckeName Editieren"
        Me.Strecken_Edit.UseVisualStyleBackColor = True
        '
        'Alle_strecken_Stoppen
        '
        Me.Alle_strecken_Stoppen.Location = New System.Drawing.Point(609, 337)
        Me.Alle_strecken_Stoppen.Name = "Alle_strecken_Stoppen"
        Me.Alle_strecken_Stoppen.Size = New System.Drawing.Size(75, 21)
        Me.Alle_strecken_Stoppen.TabIndex = 136
        Me.Alle_strecken_Stoppen.Text = "alle Stoppen"
        Me.Alle_strecken_Stoppen.UseVisualStyleBackColor = True
        '
        'Alle_strecken_Starten
        '
        Me.Alle_strecken_Starten.Location = New System.Drawing.Point(609, 309)
        Me.Alle_strecken_Starten.Name = "Alle_strecken_Starten"
        Me.Alle_strecken_Starten.Size = New System.Drawing.Size(75, 23)
        Me.Alle_strecken_Starten.TabIndex = 135
        Me.Alle_strecken_Starten.Text = "alle Starten"
        Me.Alle_strecken_Starten.UseVisualStyleBackColor = True
        '
        'Strte_Strecke
        '
        Me.Strte_Strecke.Location = New System.Drawing.Point(467, 309)
        Me.Strte_Strecke.Name = "Strte_Strecke"
        Me.Strte_Strecke.Size = New System.Drawing.Size(60, 23)
        Me.Strte_Strecke.TabIndex = 134
        Me.Strte_Strecke.Text = "Starten"
        Me.Strte_Strecke.UseVisualStyleBackColor = True
        '
        'Stoppe_Strecke
        '
        Me.Stoppe_Strecke.Location = New System.Drawing.Point(533, 309)
        Me.Stoppe_Strecke.Name = "Stoppe_Strecke"
        Me.Stoppe_Strecke.Size = New System.Drawing.Size(60, 23)
        Me.Stoppe_Strecke.TabIndex = 133
        Me.Stoppe_Strecke.Text = "Stoppen"
        Me.Stoppe_Strecke.UseVisualStyleBackColor = True
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.S_Name, Me.ColumnHeader1, Me.ColumnHeader2, Me.Gestartet, Me.ColumnHeader3, Me.Fahrspur, Me.ColumnHeader4, Me.Fahrspur_anzeige})
        Me.ListView2.FullRowSelect = True
        Me.ListView2.GridLines = True
        Me.ListView2.HideSelection = False
        Me.ListView2.Location = New System.Drawing.Point(467, 64)
        Me.ListView2.MultiSelect = False
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(360, 237)
        Me.ListView2.TabIndex = 132
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'S_Name
        '
        Me.S_Name.Text = "Name"
        Me.S_Name.Width = 100
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Lok"
        Me.ColumnHeader1.Width = 51
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Tempo"
        Me.ColumnHeader2.Width = 45
        '
        'Gestartet
        '
        Me.Gestartet.DisplayIndex = 4
        Me.Gestartet.Text = "Weichenliste"
        Me.Gestartet.Width = 1600
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.DisplayIndex = 3
        Me.ColumnHeader3.Text = "Start"
        Me.ColumnHeader3.Width = 35
        '
        'Fahrspur
        '
        Me.Fahrspur.DisplayIndex = 6
        Me.Fahrspur.Text = "Farbe"
        Me.Fahrspur.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.DisplayIndex = 5
        Me.ColumnHeader4.Text = "Fahrspur"
        Me.ColumnHeader4.Width = 1600
        '
        'Fahrspur_anzeige
        '
        Me.Fahrspur_anzeige.Text = "Spur"
        Me.Fahrspur_anzeige.Width = 1190
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.PapayaWhip
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label4.Location = New System.Drawing.Point(465, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(364, 263)
        Me.Label4.TabIndex = 131
        Me.Label4.Text = "Strecken Liste"
        '
        'Neu_einlesen_lok_kamera
        '
        Me.Neu_einlesen_lok_kamera.Location = New System.Drawing.Point(725, 429)
        Me.Neu_einlesen_lok_kamera.Name = "Neu_einlesen_lok_kamera"
        Me.Neu_einlesen_lok_kamera.Size = New System.Drawing.Size(104, 23)
        Me.Neu_einlesen_lok_kamera.TabIndex = 151
        Me.Neu_einlesen_lok_kamera.Text = "Neu Einlesen"
        Me.Neu_einlesen_lok_kamera.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(855, 413)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 150
        Me.Label9.Text = "Kamera Auswahl"
        '
        'kameraauswahl
        '
        Me.kameraauswahl.FormattingEnabled = True
        Me.kameraauswahl.Location = New System.Drawing.Point(838, 429)
        Me.kameraauswahl.Name = "kameraauswahl"
        Me.kameraauswahl.Size = New System.Drawing.Size(121, 21)
        Me.kameraauswahl.TabIndex = 149
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(616, 413)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 13)
        Me.Label7.TabIndex = 147
        Me.Label7.Text = "Lok Auswahl"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label3.Location = New System.Drawing.Point(659, 393)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 20)
        Me.Label3.TabIndex = 146
        Me.Label3.Text = "Lok Steuerung "
        '
        'Setze_Lok_Tempo
        '
        Me.Setze_Lok_Tempo.BackColor = System.Drawing.Color.PapayaWhip
        Me.Setze_Lok_Tempo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Setze_Lok_Tempo.Location = New System.Drawing.Point(776, 462)
        Me.Setze_Lok_Tempo.Name = "Setze_Lok_Tempo"
        Me.Setze_Lok_Tempo.Size = New System.Drawing.Size(186, 23)
        Me.Setze_Lok_Tempo.TabIndex = 145
        Me.Setze_Lok_Tempo.Text = "Lok für ausgewählte Strecke setzen"
        Me.Setze_Lok_Tempo.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label1.Location = New System.Drawing.Point(835, 453)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 16)
        Me.Label1.TabIndex = 144
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label10.Location = New System.Drawing.Point(596, 400)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(0, 16)
        Me.Label10.TabIndex = 143
        '
        'LokAuswahl
        '
        Me.LokAuswahl.FormattingEnabled = True
        Me.LokAuswahl.Location = New System.Drawing.Point(594, 429)
        Me.LokAuswahl.Name = "LokAuswahl"
        Me.LokAuswahl.Size = New System.Drawing.Size(121, 21)
        Me.LokAuswahl.TabIndex = 141
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Khaki
        Me.Button1.Location = New System.Drawing.Point(831, 66)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(69, 23)
        Me.Button1.TabIndex = 152
        Me.Button1.Text = "Loksteuern"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(0, 27)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 470)
        Me.Splitter1.TabIndex = 153
        Me.Splitter1.TabStop = False
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(594, 452)
        Me.TrackBar1.Maximum = 750
        Me.TrackBar1.Minimum = -750
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(121, 45)
        Me.TrackBar1.TabIndex = 154
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(721, 462)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(49, 23)
        Me.Button2.TabIndex = 155
        Me.Button2.Text = "Stop"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(831, 278)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(155, 23)
        Me.Button3.TabIndex = 156
        Me.Button3.Text = "Strecken und Datei  löschen"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Weichen_Liste_bearbeiten
        '
        Me.Weichen_Liste_bearbeiten.Location = New System.Drawing.Point(831, 183)
        Me.Weichen_Liste_bearbeiten.Name = "Weichen_Liste_bearbeiten"
        Me.Weichen_Liste_bearbeiten.Size = New System.Drawing.Size(155, 23)
        Me.Weichen_Liste_bearbeiten.TabIndex = 157
        Me.Weichen_Liste_bearbeiten.Text = "Weichenliste Bearbeiten"
        Me.Weichen_Liste_bearbeiten.UseVisualStyleBackColor = True
        '
        'ListView3
        '
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.weichen_name, Me.stand})
        Me.ListView3.FullRowSelect = True
        Me.ListView3.GridLines = True
        Me.ListView3.HideSelection = False
        Me.ListView3.Location = New System.Drawing.Point(1001, 66)
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(187, 237)
        Me.ListView3.TabIndex = 158
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        '
        'weichen_name
        '
        Me.weichen_name.Text = "Weichenname"
        Me.weichen_name.Width = 110
        '
        'stand
        '
        Me.stand.Text = "soll"
        Me.stand.Width = 43
        '
        'wlsetzen
        '
        Me.wlsetzen.BackColor = System.Drawing.Color.PapayaWhip
        Me.wlsetzen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.wlsetzen.Location = New System.Drawing.Point(1002, 309)
        Me.wlsetzen.Name = "wlsetzen"
        Me.wlsetzen.Size = New System.Drawing.Size(212, 26)
        Me.wlsetzen.TabIndex = 159
        Me.wlsetzen.Text = "Weichen für ausgewählte Strecke setzen"
        Me.wlsetzen.UseVisualStyleBackColor = False
        '
        'Hinzufügen
        '
        Me.Hinzufügen.Location = New System.Drawing.Point(1215, 111)
        Me.Hinzufügen.Name = "Hinzufügen"
        Me.Hinzufügen.Size = New System.Drawing.Size(75, 36)
        Me.Hinzufügen.TabIndex = 160
        Me.Hinzufügen.Text = "von RFW iste"
        Me.Hinzufügen.UseVisualStyleBackColor = True
        Me.Hinzufügen.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label8.Location = New System.Drawing.Point(1004, 28)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(132, 20)
        Me.Label8.TabIndex = 161
        Me.Label8.Text = "Weichen liste von"
        '
        'wl_löschen
        '
        Me.wl_löschen.Location = New System.Drawing.Point(1215, 183)
        Me.wl_löschen.Name = "wl_löschen"
        Me.wl_löschen.Size = New System.Drawing.Size(75, 37)
        Me.wl_löschen.TabIndex = 162
        Me.wl_löschen.Text = "Eintrag löschen"
        Me.wl_löschen.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(1215, 237)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 163
        Me.Button5.Text = "Edit Eintrag"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(1215, 266)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 35)
        Me.Button4.TabIndex = 164
        Me.Button4.Text = "Liste Löschen"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Khaki
        Me.Button6.Location = New System.Drawing.Point(906, 66)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(73, 23)
        Me.Button6.TabIndex = 165
        Me.Button6.Text = "WeichenLi."
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(35, 350)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 166
        Me.Label11.Text = "Label11"
        Me.Label11.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(469, 452)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(110, 17)
        Me.CheckBox1.TabIndex = 167
        Me.CheckBox1.Text = "Joypad Aktivieren"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(596, 474)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 13)
        Me.Label12.TabIndex = 168
        Me.Label12.Text = "0 km/h"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(469, 429)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(115, 17)
        Me.CheckBox2.TabIndex = 169
        Me.CheckBox2.Text = "Tastatur Aktivieren"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Alle_Weichen_ist_setzen
        '
        Me.Alle_Weichen_ist_setzen.Location = New System.Drawing.Point(124, 417)
        Me.Alle_Weichen_ist_setzen.Name = "Alle_Weichen_ist_setzen"
        Me.Alle_Weichen_ist_setzen.Size = New System.Drawing.Size(159, 29)
        Me.Alle_Weichen_ist_setzen.TabIndex = 170
        Me.Alle_Weichen_ist_setzen.Text = "Alle Weichen mit ist setzen"
        Me.Alle_Weichen_ist_setzen.UseVisualStyleBackColor = True
        Me.Alle_Weichen_ist_setzen.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(1103, 53)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(0, 13)
        Me.Label13.TabIndex = 171
        '
        'Timer3
        '
        Me.Timer3.Interval = 1000
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(1215, 86)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(75, 19)
        Me.Button9.TabIndex = 174
        Me.Button9.Text = "Von Anlage"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(1001, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(0, 13)
        Me.Label14.TabIndex = 175
        '
        'IstNachSoll
        '
        Me.IstNachSoll.Location = New System.Drawing.Point(12, 304)
        Me.IstNachSoll.Name = "IstNachSoll"
        Me.IstNachSoll.Size = New System.Drawing.Size(112, 36)
        Me.IstNachSoll.TabIndex = 176
        Me.IstNachSoll.Text = "Alle Weichen von ist nach soll copieren"
        Me.IstNachSoll.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(1224, 66)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(66, 13)
        Me.Label15.TabIndex = 177
        Me.Label15.Text = "Add Weiche"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(163, 380)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(169, 17)
        Me.CheckBox3.TabIndex = 178
        Me.CheckBox3.Text = "Fahrstrecke objekte markieren"
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Visible = False
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(1044, 341)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(134, 17)
        Me.CheckBox4.TabIndex = 179
        Me.CheckBox4.Text = "alle weichen markieren"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'Timer4
        '
        Me.Timer4.Interval = 1000
        '
        'Button8
        '
        Me.Button8.Image = My.Resources.Resources.auf
        Me.Button8.Location = New System.Drawing.Point(1186, 124)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(23, 37)
        Me.Button8.TabIndex = 173
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Image = My.Resources.Resources.ab
        Me.Button7.Location = New System.Drawing.Point(1186, 191)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(23, 44)
        Me.Button7.TabIndex = 172
        Me.Button7.UseVisualStyleBackColor = True
        '
        'FahrSpurAufnehmen
        '
        Me.FahrSpurAufnehmen.AutoSize = True
        Me.FahrSpurAufnehmen.BackColor = System.Drawing.Color.MistyRose
        Me.FahrSpurAufnehmen.Location = New System.Drawing.Point(469, 337)
        Me.FahrSpurAufnehmen.Name = "FahrSpurAufnehmen"
        Me.FahrSpurAufnehmen.Size = New System.Drawing.Size(140, 17)
        Me.FahrSpurAufnehmen.TabIndex = 184
        Me.FahrSpurAufnehmen.Text = "Fahrspur mit Aufnehmen"
        Me.FahrSpurAufnehmen.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(740, 320)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(85, 22)
        Me.Button11.TabIndex = 186
        Me.Button11.Text = "Farbe ändern"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'ColorDialog1
        '
        Me.ColorDialog1.FullOpen = True
        '
        'FahrSpurAnzeigen
        '
        Me.FahrSpurAnzeigen.Location = New System.Drawing.Point(740, 343)
        Me.FahrSpurAnzeigen.Name = "FahrSpurAnzeigen"
        Me.FahrSpurAnzeigen.Size = New System.Drawing.Size(36, 20)
        Me.FahrSpurAnzeigen.TabIndex = 187
        Me.FahrSpurAnzeigen.Text = "An"
        Me.FahrSpurAnzeigen.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(782, 343)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(43, 20)
        Me.Button10.TabIndex = 188
        Me.Button10.Text = "Aus"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.MistyRose
        Me.Label16.CausesValidation = False
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label16.Location = New System.Drawing.Point(737, 304)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(135, 64)
        Me.Label16.TabIndex = 189
        Me.Label16.Text = "Fahrspur"
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipTitle = "Fahrspur"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.PeachPuff
        Me.Label17.Location = New System.Drawing.Point(286, 177)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(170, 95)
        Me.Label17.TabIndex = 191
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.PeachPuff
        Me.Label18.Location = New System.Drawing.Point(828, 217)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(167, 87)
        Me.Label18.TabIndex = 192
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.PapayaWhip
        Me.Label19.Location = New System.Drawing.Point(462, 43)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(230, 292)
        Me.Label19.TabIndex = 193
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.PapayaWhip
        Me.Label20.Location = New System.Drawing.Point(606, 338)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(86, 23)
        Me.Label20.TabIndex = 194
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Khaki
        Me.Button12.Location = New System.Drawing.Point(767, 396)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(31, 20)
        Me.Button12.TabIndex = 195
        Me.Button12.Text = "<"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.Khaki
        Me.Button13.Location = New System.Drawing.Point(578, 42)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(31, 20)
        Me.Button13.TabIndex = 196
        Me.Button13.Text = "<"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.Khaki
        Me.Button14.Location = New System.Drawing.Point(237, 42)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(31, 20)
        Me.Button14.TabIndex = 197
        Me.Button14.Text = "<"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.Khaki
        Me.Button15.Location = New System.Drawing.Point(1138, 28)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(31, 20)
        Me.Button15.TabIndex = 198
        Me.Button15.Text = "<"
        Me.Button15.UseVisualStyleBackColor = False
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(904, 345)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(75, 23)
        Me.Button16.TabIndex = 199
        Me.Button16.Text = "Graph"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(831, 343)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(35, 20)
        Me.Button17.TabIndex = 200
        Me.Button17.Text = "Info"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Timer5
        '
        Me.Timer5.Interval = 1000
        '
        'MBS_SK
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1118, 506)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Hinzufügen)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.FahrSpurAnzeigen)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.FahrSpurAufnehmen)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.IstNachSoll)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Alle_Weichen_ist_setzen)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.wl_löschen)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.wlsetzen)
        Me.Controls.Add(Me.ListView3)
        Me.Controls.Add(Me.Weichen_Liste_bearbeiten)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Neu_einlesen_lok_kamera)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.kameraauswahl)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Setze_Lok_Tempo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LokAuswahl)
        Me.Controls.Add(Me.Neue_strecke_erstellen)
        Me.Controls.Add(Me.Strecken_laden)
        Me.Controls.Add(Me.Strecken_Speichern)
        Me.Controls.Add(Me.Strecken_Löschen)
        Me.Controls.Add(Me.Strecken_Edit)
        Me.Controls.Add(Me.Alle_strecken_Stoppen)
        Me.Controls.Add(Me.Alle_strecken_Starten)
        Me.Controls.Add(Me.Strte_Strecke)
        Me.Controls.Add(Me.Stoppe_Strecke)
        Me.Controls.Add(Me.ListView2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Streckenfenster)
        Me.Controls.Add(Me.All_RFW_Setzen)
        Me.Controls.Add(Me.All_Soll_Setzen)
        Me.Controls.Add(Me.List_delete)
        Me.Controls.Add(Me.Eintrag_aendern1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Eintrag_delete2)
        Me.Controls.Add(Me.Liste_Neu_Laden1)
        Me.Controls.Add(Me.Liste_Speichern1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(1325, 545)
        Me.MinimumSize = New System.Drawing.Size(300, 80)
        Me.Name = "MBS_SK"
        Me.Text = "Weichen und Strecken Kontrolle"
        Me.TopMost = True
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MSIConnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MSIDisconnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MSIHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FensterImmerImVordergrundToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FensterVorMBSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents AutomVerbindungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents w_name As System.Windows.Forms.ColumnHeader
    Friend WithEvents w_zustand As System.Windows.Forms.ColumnHeader
    Friend WithEvents rfw As System.Windows.Forms.ColumnHeader
    Friend WithEvents rfw_zustand As System.Windows.Forms.ColumnHeader
    Friend WithEvents Liste_Speichern1 As System.Windows.Forms.Button
    Friend WithEvents Liste_Neu_Laden1 As System.Windows.Forms.Button
    Friend WithEvents Eintrag_delete2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Eintrag_aendern1 As System.Windows.Forms.Button
    Friend WithEvents List_delete As System.Windows.Forms.Button
    Friend WithEvents All_Soll_Setzen As System.Windows.Forms.Button
    Friend WithEvents All_RFW_Setzen As System.Windows.Forms.Button
    Friend WithEvents OptionenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RFWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StreckenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Streckenfenster As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents AllgemeinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Neue_strecke_erstellen As System.Windows.Forms.Button
    Friend WithEvents Strecken_laden As System.Windows.Forms.Button
    Friend WithEvents Strecken_Speichern As System.Windows.Forms.Button
    Friend WithEvents Strecken_Löschen As System.Windows.Forms.Button
    Friend WithEvents Strecken_Edit As System.Windows.Forms.Button
    Friend WithEvents Alle_strecken_Stoppen As System.Windows.Forms.Button
    Friend WithEvents Alle_strecken_Starten As System.Windows.Forms.Button
    Friend WithEvents Strte_Strecke As System.Windows.Forms.Button
    Friend WithEvents Stoppe_Strecke As System.Windows.Forms.Button
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents S_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Neu_einlesen_lok_kamera As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents kameraauswahl As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Setze_Lok_Tempo As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LokAuswahl As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Weichen_Liste_bearbeiten As System.Windows.Forms.Button
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents weichen_name As System.Windows.Forms.ColumnHeader
    Friend WithEvents stand As System.Windows.Forms.ColumnHeader
    Friend WithEvents wlsetzen As System.Windows.Forms.Button
    Friend WithEvents Hinzufügen As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents wl_löschen As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents InfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Alle_Weichen_ist_setzen As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Gestartet As System.Windows.Forms.ColumnHeader
    Friend WithEvents IstNachSoll As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents FahrSpurAufnehmen As System.Windows.Forms.CheckBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Fahrspur As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents FahrSpurAnzeigen As System.Windows.Forms.Button
    Friend WithEvents Fahrspur_anzeige As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents AlleFahrspurenLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglischToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeutschToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpracheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
