Partial Class DraralioDataTools

    'Wird vom Windows Form-Designer benötigt.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.panTop = New System.Windows.Forms.Panel()
        Me.Tabcontrol = New System.Windows.Forms.TabControl()
        Me.tpFunctions = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmdKeineRaumzuweisung = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.cmdProjektToBestand = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.cmdRkvImport = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdDokumente = New System.Windows.Forms.Button()
        Me.cmdDokumenteBereinigen = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.cmdUeberpruefung = New System.Windows.Forms.Button()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.cmdAbgleich = New System.Windows.Forms.Button()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdReportFmsprojectQrrRaum = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.cmdReportAufzugProzesse = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.cmdReportLogin = New System.Windows.Forms.Button()
        Me.tpCleanKostAbt = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.panelAbt = New System.Windows.Forms.TableLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dgAbteilungen = New TORTERIO.TORTERIO_DataGridView()
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAbtname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAbtlang = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDirektion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbKostenvon = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbKostenNach = New System.Windows.Forms.ComboBox()
        Me.cmdKostenUpdate = New System.Windows.Forms.Button()
        Me.tpCleanRKV = New System.Windows.Forms.TabPage()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.cmdDWGFilesNotFound = New System.Windows.Forms.Button()
        Me.cmdFMSTreePlanFilesRoom = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.cmdRKVIdInvalid = New System.Windows.Forms.Button()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.cmdRKVCleanUp = New System.Windows.Forms.Button()
        Me.cmdCleanDrawingRef = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.tpModuleNames = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbModulnamen = New System.Windows.Forms.ComboBox()
        Me.dgAnzeigetexte = New TORTERIO.TORTERIO_DataGridView()
        Me.cmdSaveModulname = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.tabDokumente = New System.Windows.Forms.TabPage()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbKat = New System.Windows.Forms.ComboBox()
        Me.cndCmbReload = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tbNeuerWert = New System.Windows.Forms.TextBox()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdOrdnerAnpassen = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.lbAnzahl = New System.Windows.Forms.Label()
        Me.DataGridFilterBox1 = New TORTERIO.DataGridFilterBox()
        Me.dgOrdner = New TORTERIO.TORTERIO_DataGridView()
        Me.tbFehler = New System.Windows.Forms.TextBox()
        Me.tabInfoterminal = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbGVersion = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbGVersionBHLL = New System.Windows.Forms.ComboBox()
        Me.btUpdateInfoterminal = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.tpRKVImport = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.bRKVImport = New System.Windows.Forms.Button()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.bRKVMaterialImport = New System.Windows.Forms.Button()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.colDelete = New System.Windows.Forms.DataGridViewImageColumn()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.toolMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panTop.SuspendLayout()
        Me.Tabcontrol.SuspendLayout()
        Me.tpFunctions.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.tpCleanKostAbt.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.panelAbt.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tpCleanRKV.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.tpModuleNames.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.tabDokumente.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.tabInfoterminal.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tpRKVImport.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        CType(Me.dgAbteilungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgAnzeigetexte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgOrdner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(900, 50)
        Me.panTop.TabIndex = 0
        '
        'Tabcontrol
        '
        Me.Tabcontrol.Controls.Add(Me.tpFunctions)
        Me.Tabcontrol.Controls.Add(Me.tpCleanKostAbt)
        Me.Tabcontrol.Controls.Add(Me.tpCleanRKV)
        Me.Tabcontrol.Controls.Add(Me.tpModuleNames)
        Me.Tabcontrol.Controls.Add(Me.tabDokumente)
        Me.Tabcontrol.Controls.Add(Me.tabInfoterminal)
        Me.Tabcontrol.Controls.Add(Me.tpRKVImport)
        Me.Tabcontrol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabcontrol.Location = New System.Drawing.Point(0, 50)
        Me.Tabcontrol.Name = "Tabcontrol"
        Me.Tabcontrol.SelectedIndex = 0
        Me.Tabcontrol.Size = New System.Drawing.Size(900, 600)
        Me.Tabcontrol.TabIndex = 1
        '
        'tpFunctions
        '
        Me.tpFunctions.Controls.Add(Me.FlowLayoutPanel2)
        Me.tpFunctions.Location = New System.Drawing.Point(4, 22)
        Me.tpFunctions.Name = "tpFunctions"
        Me.tpFunctions.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFunctions.Size = New System.Drawing.Size(892, 574)
        Me.tpFunctions.TabIndex = 0
        Me.tpFunctions.Text = "Funktionen"
        Me.tpFunctions.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoScroll = True
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel4)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel5)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel6)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(886, 568)
        Me.FlowLayoutPanel2.TabIndex = 0
        Me.FlowLayoutPanel2.WrapContents = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Controls.Add(Me.cmdKeineRaumzuweisung)
        Me.Panel4.Controls.Add(Me.GroupBox1)
        Me.Panel4.Controls.Add(Me.cmdProjektToBestand)
        Me.Panel4.Controls.Add(Me.GroupBox2)
        Me.Panel4.Controls.Add(Me.cmdRkvImport)
        Me.Panel4.Controls.Add(Me.GroupBox3)
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(720, 248)
        Me.Panel4.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(138, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Räume, Projekte und RKV"
        '
        'cmdKeineRaumzuweisung
        '
        Me.cmdKeineRaumzuweisung.Location = New System.Drawing.Point(10, 48)
        Me.cmdKeineRaumzuweisung.Name = "cmdKeineRaumzuweisung"
        Me.cmdKeineRaumzuweisung.Size = New System.Drawing.Size(200, 30)
        Me.cmdKeineRaumzuweisung.TabIndex = 1
        Me.cmdKeineRaumzuweisung.Text = "Fehlende Raumzuweisungen"
        Me.toolMain.SetToolTip(Me.cmdKeineRaumzuweisung, "Datensätze ohne gültigen Raum anzeigen und bereinigen.")
        Me.cmdKeineRaumzuweisung.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(215, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(495, 68)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Fehlende Raumzuweisung"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Location = New System.Drawing.Point(3, 16)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(489, 49)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.TabStop = False
        Me.TextBox1.Text = "Zeigt je Modul die Datensätze, deren Raum in QRR_RAUM nicht mehr vorhanden ist. Die ausgewählten Einträge können dort gelöscht bzw. bereinigt werden."
        '
        'cmdProjektToBestand
        '
        Me.cmdProjektToBestand.Location = New System.Drawing.Point(10, 120)
        Me.cmdProjektToBestand.Name = "cmdProjektToBestand"
        Me.cmdProjektToBestand.Size = New System.Drawing.Size(200, 30)
        Me.cmdProjektToBestand.TabIndex = 3
        Me.cmdProjektToBestand.Text = "Projekt in Bestand übernehmen"
        Me.toolMain.SetToolTip(Me.cmdProjektToBestand, "Daten eines Projektplans in die Bestandsversionen übernehmen.")
        Me.cmdProjektToBestand.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Location = New System.Drawing.Point(215, 98)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(495, 68)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Projekt in Bestand"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox2.Location = New System.Drawing.Point(3, 16)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(489, 49)
        Me.TextBox2.TabIndex = 0
        Me.TextBox2.TabStop = False
        Me.TextBox2.Text = "Übernimmt ausgewählte Daten eines Projektplans (Belegung, Flächen, Kosten, Reinigung, Parkplätze) in die Versionen der zugehörigen Liegenschaft. Jeder Bereich kann vor dem Übernehmen angesehen werden."
        '
        'cmdRkvImport
        '
        Me.cmdRkvImport.Location = New System.Drawing.Point(10, 192)
        Me.cmdRkvImport.Name = "cmdRkvImport"
        Me.cmdRkvImport.Size = New System.Drawing.Size(200, 30)
        Me.cmdRkvImport.TabIndex = 5
        Me.cmdRkvImport.Text = "RKV Daten importieren"
        Me.toolMain.SetToolTip(Me.cmdRkvImport, "Plandaten in die RKV-Datenbank importieren.")
        Me.cmdRkvImport.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.TextBox3)
        Me.GroupBox3.Location = New System.Drawing.Point(215, 170)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(495, 68)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "RKV Import"
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox3.Location = New System.Drawing.Point(3, 16)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(489, 49)
        Me.TextBox3.TabIndex = 0
        Me.TextBox3.TabStop = False
        Me.TextBox3.Text = "Öffnet den Import der Plandaten aus RKV-View und AutoCAD in die RKV-Datenbank."
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.cmdDokumente)
        Me.Panel5.Controls.Add(Me.cmdDokumenteBereinigen)
        Me.Panel5.Controls.Add(Me.GroupBox5)
        Me.Panel5.Controls.Add(Me.cmdUeberpruefung)
        Me.Panel5.Controls.Add(Me.GroupBox11)
        Me.Panel5.Controls.Add(Me.cmdAbgleich)
        Me.Panel5.Controls.Add(Me.GroupBox12)
        Me.Panel5.Location = New System.Drawing.Point(3, 257)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(720, 248)
        Me.Panel5.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Dokumente"
        '
        'cmdDokumente
        '
        Me.cmdDokumente.Location = New System.Drawing.Point(10, 30)
        Me.cmdDokumente.Name = "cmdDokumente"
        Me.cmdDokumente.Size = New System.Drawing.Size(200, 30)
        Me.cmdDokumente.TabIndex = 1
        Me.cmdDokumente.Text = "Dokumente überprüfen"
        Me.toolMain.SetToolTip(Me.cmdDokumente, "Prüfen, welche Dokumente als Datei vorhanden sind.")
        Me.cmdDokumente.UseVisualStyleBackColor = True
        '
        'cmdDokumenteBereinigen
        '
        Me.cmdDokumenteBereinigen.Location = New System.Drawing.Point(10, 64)
        Me.cmdDokumenteBereinigen.Name = "cmdDokumenteBereinigen"
        Me.cmdDokumenteBereinigen.Size = New System.Drawing.Size(200, 30)
        Me.cmdDokumenteBereinigen.TabIndex = 2
        Me.cmdDokumenteBereinigen.Text = "Dokumentpfade bereinigen"
        Me.toolMain.SetToolTip(Me.cmdDokumenteBereinigen, "Fehlende Dokumente im zentralen Dokumentordner suchen und Pfade korrigieren.")
        Me.cmdDokumenteBereinigen.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.TextBox5)
        Me.GroupBox5.Location = New System.Drawing.Point(215, 26)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(495, 68)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Dokumente"
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox5.Location = New System.Drawing.Point(3, 16)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(489, 49)
        Me.TextBox5.TabIndex = 0
        Me.TextBox5.TabStop = False
        Me.TextBox5.Text = "Dokumente überprüfen zeigt, welche Dokumente der Datenbank als Datei vorhanden sind. Dokumentpfade bereinigen sucht fehlende Dateien im zentralen Dokumentordner und korrigiert die Pfade der dort gefundenen Dokumente."
        '
        'cmdUeberpruefung
        '
        Me.cmdUeberpruefung.Location = New System.Drawing.Point(10, 120)
        Me.cmdUeberpruefung.Name = "cmdUeberpruefung"
        Me.cmdUeberpruefung.Size = New System.Drawing.Size(200, 30)
        Me.cmdUeberpruefung.TabIndex = 4
        Me.cmdUeberpruefung.Text = "Name und Label prüfen"
        Me.toolMain.SetToolTip(Me.cmdUeberpruefung, "Dokumente mit abweichendem Label anzeigen.")
        Me.cmdUeberpruefung.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.TextBox12)
        Me.GroupBox11.Location = New System.Drawing.Point(215, 98)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(495, 68)
        Me.GroupBox11.TabIndex = 5
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Name und Label"
        '
        'TextBox12
        '
        Me.TextBox12.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox12.Location = New System.Drawing.Point(3, 16)
        Me.TextBox12.Multiline = True
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.ReadOnly = True
        Me.TextBox12.Size = New System.Drawing.Size(489, 49)
        Me.TextBox12.TabIndex = 0
        Me.TextBox12.TabStop = False
        Me.TextBox12.Text = "Listet Dokumente, deren Label vom Dateinamen abweicht, und zeigt, welcher der möglichen Dateipfade vorhanden ist."
        '
        'cmdAbgleich
        '
        Me.cmdAbgleich.Location = New System.Drawing.Point(10, 192)
        Me.cmdAbgleich.Name = "cmdAbgleich"
        Me.cmdAbgleich.Size = New System.Drawing.Size(200, 30)
        Me.cmdAbgleich.TabIndex = 6
        Me.cmdAbgleich.Text = "Dateien ohne Datenbankeintrag"
        Me.toolMain.SetToolTip(Me.cmdAbgleich, "Ordner nach Dateien ohne Dokumenteintrag durchsuchen.")
        Me.cmdAbgleich.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox12.Controls.Add(Me.TextBox13)
        Me.GroupBox12.Location = New System.Drawing.Point(215, 170)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(495, 68)
        Me.GroupBox12.TabIndex = 7
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Abgleich Ordner / Datenbank"
        '
        'TextBox13
        '
        Me.TextBox13.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox13.Location = New System.Drawing.Point(3, 16)
        Me.TextBox13.Multiline = True
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.ReadOnly = True
        Me.TextBox13.Size = New System.Drawing.Size(489, 49)
        Me.TextBox13.TabIndex = 0
        Me.TextBox13.TabStop = False
        Me.TextBox13.Text = "Durchsucht einen gewählten Ordner nach Dateien, zu denen es keinen Eintrag in der Dokumenttabelle gibt."
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Controls.Add(Me.cmdReportFmsprojectQrrRaum)
        Me.Panel6.Controls.Add(Me.GroupBox6)
        Me.Panel6.Controls.Add(Me.cmdReportAufzugProzesse)
        Me.Panel6.Controls.Add(Me.GroupBox7)
        Me.Panel6.Controls.Add(Me.cmdReportLogin)
        Me.Panel6.Location = New System.Drawing.Point(3, 511)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(720, 214)
        Me.Panel6.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Auswertungen"
        '
        'cmdReportFmsprojectQrrRaum
        '
        Me.cmdReportFmsprojectQrrRaum.Location = New System.Drawing.Point(10, 48)
        Me.cmdReportFmsprojectQrrRaum.Name = "cmdReportFmsprojectQrrRaum"
        Me.cmdReportFmsprojectQrrRaum.Size = New System.Drawing.Size(200, 30)
        Me.cmdReportFmsprojectQrrRaum.TabIndex = 1
        Me.cmdReportFmsprojectQrrRaum.Text = "Geschoße ohne Räume"
        Me.toolMain.SetToolTip(Me.cmdReportFmsprojectQrrRaum, "Einträge aus fmsproject ohne Räume in QRR_RAUM anzeigen.")
        Me.cmdReportFmsprojectQrrRaum.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.TextBox6)
        Me.GroupBox6.Location = New System.Drawing.Point(215, 26)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(495, 68)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "fmsproject - QRR_Raum"
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox6.Location = New System.Drawing.Point(3, 16)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(489, 49)
        Me.TextBox6.TabIndex = 0
        Me.TextBox6.TabStop = False
        Me.TextBox6.Text = "Listet Einträge aus fmsproject, zu denen es keine Räume in QRR_RAUM gibt. Ausgewählte Geschoße können anschließend gelöscht werden."
        '
        'cmdReportAufzugProzesse
        '
        Me.cmdReportAufzugProzesse.Location = New System.Drawing.Point(10, 120)
        Me.cmdReportAufzugProzesse.Name = "cmdReportAufzugProzesse"
        Me.cmdReportAufzugProzesse.Size = New System.Drawing.Size(200, 30)
        Me.cmdReportAufzugProzesse.TabIndex = 3
        Me.cmdReportAufzugProzesse.Text = "Offene Aufzugsprozesse"
        Me.toolMain.SetToolTip(Me.cmdReportAufzugProzesse, "Offene Aufzugsprozesse als Excel-Liste ausgeben.")
        Me.cmdReportAufzugProzesse.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.TextBox7)
        Me.GroupBox7.Location = New System.Drawing.Point(215, 98)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(495, 68)
        Me.GroupBox7.TabIndex = 4
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Aufzugsprozesse"
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox7.Location = New System.Drawing.Point(3, 16)
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(489, 49)
        Me.TextBox7.TabIndex = 0
        Me.TextBox7.TabStop = False
        Me.TextBox7.Text = "Erstellt eine Excel-Liste aller offenen Aufzugsprozesse mit Liegenschaft und den zuständigen Verwaltern."
        '
        'cmdReportLogin
        '
        Me.cmdReportLogin.Location = New System.Drawing.Point(10, 176)
        Me.cmdReportLogin.Name = "cmdReportLogin"
        Me.cmdReportLogin.Size = New System.Drawing.Size(200, 30)
        Me.cmdReportLogin.TabIndex = 5
        Me.cmdReportLogin.Text = "Auswertung Logins"
        Me.toolMain.SetToolTip(Me.cmdReportLogin, "Auswertung der Zugangsdaten öffnen.")
        Me.cmdReportLogin.UseVisualStyleBackColor = True
        Me.cmdReportLogin.Visible = False
        '
        'tpCleanKostAbt
        '
        Me.tpCleanKostAbt.Controls.Add(Me.Panel3)
        Me.tpCleanKostAbt.Controls.Add(Me.Panel1)
        Me.tpCleanKostAbt.Location = New System.Drawing.Point(4, 22)
        Me.tpCleanKostAbt.Name = "tpCleanKostAbt"
        Me.tpCleanKostAbt.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCleanKostAbt.Size = New System.Drawing.Size(892, 574)
        Me.tpCleanKostAbt.TabIndex = 1
        Me.tpCleanKostAbt.Text = "Kosten und Abteilungen"
        Me.tpCleanKostAbt.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.panelAbt)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 113)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(886, 458)
        Me.Panel3.TabIndex = 1
        '
        'panelAbt
        '
        Me.panelAbt.ColumnCount = 1
        Me.panelAbt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelAbt.Controls.Add(Me.Label11, 0, 0)
        Me.panelAbt.Controls.Add(Me.dgAbteilungen, 0, 1)
        Me.panelAbt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelAbt.Location = New System.Drawing.Point(0, 0)
        Me.panelAbt.Name = "panelAbt"
        Me.panelAbt.RowCount = 2
        Me.panelAbt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.panelAbt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panelAbt.Size = New System.Drawing.Size(886, 458)
        Me.panelAbt.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(880, 26)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Abteilungen ohne Personen-, Flächen- oder Parkplatzbelegung"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgAbteilungen
        '
        Me.dgAbteilungen.AllowUserToAddRows = False
        Me.dgAbteilungen.AllowUserToDeleteRows = False
        Me.dgAbteilungen.BackgroundColor = System.Drawing.Color.White
        Me.dgAbteilungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAbteilungen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colID, Me.colAbtname, Me.colAbtlang, Me.colDirektion})
        Me.dgAbteilungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAbteilungen.Location = New System.Drawing.Point(3, 29)
        Me.dgAbteilungen.MultiSelect = False
        Me.dgAbteilungen.Name = "dgAbteilungen"
        Me.dgAbteilungen.ReadOnly = True
        Me.dgAbteilungen.RowHeadersWidth = 25
        Me.dgAbteilungen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAbteilungen.Size = New System.Drawing.Size(880, 426)
        Me.dgAbteilungen.TabIndex = 1
        '
        'colID
        '
        Me.colID.DataPropertyName = "id"
        Me.colID.HeaderText = "ID"
        Me.colID.Name = "colID"
        Me.colID.ReadOnly = True
        Me.colID.Width = 60
        '
        'colAbtname
        '
        Me.colAbtname.DataPropertyName = "abtname"
        Me.colAbtname.HeaderText = "Kurzbezeichnung"
        Me.colAbtname.Name = "colAbtname"
        Me.colAbtname.ReadOnly = True
        Me.colAbtname.Width = 150
        '
        'colAbtlang
        '
        Me.colAbtlang.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colAbtlang.DataPropertyName = "name_lang"
        Me.colAbtlang.HeaderText = "Bezeichnung"
        Me.colAbtlang.Name = "colAbtlang"
        Me.colAbtlang.ReadOnly = True
        Me.colAbtlang.Width = 300
        '
        'colDirektion
        '
        Me.colDirektion.DataPropertyName = "direktion"
        Me.colDirektion.HeaderText = "Direktion"
        Me.colDirektion.Name = "colDirektion"
        Me.colDirektion.ReadOnly = True
        Me.colDirektion.Width = 150
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cbKostenvon)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.cbKostenNach)
        Me.Panel1.Controls.Add(Me.cmdKostenUpdate)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(886, 110)
        Me.Panel1.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(474, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Alle Kostenzuordnungen einer Kostenstelle auf eine andere Kostenstelle umhängen"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "von Kostenstelle"
        '
        'cbKostenvon
        '
        Me.cbKostenvon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKostenvon.FormattingEnabled = True
        Me.cbKostenvon.Location = New System.Drawing.Point(120, 39)
        Me.cbKostenvon.Name = "cbKostenvon"
        Me.cbKostenvon.Size = New System.Drawing.Size(420, 21)
        Me.cbKostenvon.TabIndex = 2
        Me.toolMain.SetToolTip(Me.cbKostenvon, "Kostenstelle, deren Zuordnungen umgehängt werden.")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 74)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(102, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "nach Kostenstelle"
        '
        'cbKostenNach
        '
        Me.cbKostenNach.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKostenNach.FormattingEnabled = True
        Me.cbKostenNach.Location = New System.Drawing.Point(120, 71)
        Me.cbKostenNach.Name = "cbKostenNach"
        Me.cbKostenNach.Size = New System.Drawing.Size(420, 21)
        Me.cbKostenNach.TabIndex = 4
        Me.toolMain.SetToolTip(Me.cbKostenNach, "Kostenstelle, die die Zuordnungen erhält.")
        '
        'cmdKostenUpdate
        '
        Me.cmdKostenUpdate.Location = New System.Drawing.Point(560, 69)
        Me.cmdKostenUpdate.Name = "cmdKostenUpdate"
        Me.cmdKostenUpdate.Size = New System.Drawing.Size(180, 25)
        Me.cmdKostenUpdate.TabIndex = 5
        Me.cmdKostenUpdate.Text = "Kostenstelle umhängen"
        Me.toolMain.SetToolTip(Me.cmdKostenUpdate, "Alle Belegungen der ersten Kostenstelle auf die zweite umhängen. Kann nicht rückgängig gemacht werden.")
        Me.cmdKostenUpdate.UseVisualStyleBackColor = True
        '
        'tpCleanRKV
        '
        Me.tpCleanRKV.AutoScroll = True
        Me.tpCleanRKV.Controls.Add(Me.Panel8)
        Me.tpCleanRKV.Controls.Add(Me.Panel9)
        Me.tpCleanRKV.Controls.Add(Me.Panel10)
        Me.tpCleanRKV.Location = New System.Drawing.Point(4, 22)
        Me.tpCleanRKV.Name = "tpCleanRKV"
        Me.tpCleanRKV.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCleanRKV.Size = New System.Drawing.Size(892, 574)
        Me.tpCleanRKV.TabIndex = 2
        Me.tpCleanRKV.Text = "RKV Bereinigung"
        Me.tpCleanRKV.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel8.Controls.Add(Me.cmdDWGFilesNotFound)
        Me.Panel8.Controls.Add(Me.cmdFMSTreePlanFilesRoom)
        Me.Panel8.Controls.Add(Me.GroupBox8)
        Me.Panel8.Location = New System.Drawing.Point(3, 6)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(840, 80)
        Me.Panel8.TabIndex = 0
        '
        'cmdDWGFilesNotFound
        '
        Me.cmdDWGFilesNotFound.Location = New System.Drawing.Point(10, 6)
        Me.cmdDWGFilesNotFound.Name = "cmdDWGFilesNotFound"
        Me.cmdDWGFilesNotFound.Size = New System.Drawing.Size(220, 30)
        Me.cmdDWGFilesNotFound.TabIndex = 0
        Me.cmdDWGFilesNotFound.Text = "Fehlende DWG-Dateien"
        Me.toolMain.SetToolTip(Me.cmdDWGFilesNotFound, "Bericht über Zeichnungen, deren Datei nicht gefunden wird.")
        Me.cmdDWGFilesNotFound.UseVisualStyleBackColor = True
        '
        'cmdFMSTreePlanFilesRoom
        '
        Me.cmdFMSTreePlanFilesRoom.Location = New System.Drawing.Point(10, 42)
        Me.cmdFMSTreePlanFilesRoom.Name = "cmdFMSTreePlanFilesRoom"
        Me.cmdFMSTreePlanFilesRoom.Size = New System.Drawing.Size(220, 30)
        Me.cmdFMSTreePlanFilesRoom.TabIndex = 1
        Me.cmdFMSTreePlanFilesRoom.Text = "Pläne ohne Raumdaten"
        Me.toolMain.SetToolTip(Me.cmdFMSTreePlanFilesRoom, "Bericht über Geschoßpläne ohne Plandatei oder ohne Raumdaten.")
        Me.cmdFMSTreePlanFilesRoom.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.TextBox8)
        Me.GroupBox8.Location = New System.Drawing.Point(240, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(590, 74)
        Me.GroupBox8.TabIndex = 2
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Plandateien prüfen"
        '
        'TextBox8
        '
        Me.TextBox8.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox8.Location = New System.Drawing.Point(3, 16)
        Me.TextBox8.Multiline = True
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(584, 55)
        Me.TextBox8.TabIndex = 0
        Me.TextBox8.TabStop = False
        Me.TextBox8.Text = "Fehlende DWG-Dateien listet Zeichnungen aus den RKV-Tabellen, deren Datei nicht existiert. Pläne ohne Raumdaten prüft die Geschoßpläne im Objektbaum auf fehlende Plandateien und fehlende Raumdaten."
        '
        'Panel9
        '
        Me.Panel9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel9.Controls.Add(Me.cmdRKVIdInvalid)
        Me.Panel9.Controls.Add(Me.GroupBox9)
        Me.Panel9.Location = New System.Drawing.Point(3, 92)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(840, 80)
        Me.Panel9.TabIndex = 1
        '
        'cmdRKVIdInvalid
        '
        Me.cmdRKVIdInvalid.Location = New System.Drawing.Point(10, 24)
        Me.cmdRKVIdInvalid.Name = "cmdRKVIdInvalid"
        Me.cmdRKVIdInvalid.Size = New System.Drawing.Size(220, 30)
        Me.cmdRKVIdInvalid.TabIndex = 0
        Me.cmdRKVIdInvalid.Text = "Ungültige RKV IDs"
        Me.toolMain.SetToolTip(Me.cmdRKVIdInvalid, "Objekte mit ungültiger RKV ID anzeigen.")
        Me.cmdRKVIdInvalid.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.Controls.Add(Me.TextBox9)
        Me.GroupBox9.Location = New System.Drawing.Point(240, 3)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(590, 74)
        Me.GroupBox9.TabIndex = 1
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "RKV IDs"
        '
        'TextBox9
        '
        Me.TextBox9.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox9.Location = New System.Drawing.Point(3, 16)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.Size = New System.Drawing.Size(584, 55)
        Me.TextBox9.TabIndex = 0
        Me.TextBox9.TabStop = False
        Me.TextBox9.Text = "Zeigt die Objekte, deren RKV ID ungültig ist, damit sie korrigiert werden können."
        '
        'Panel10
        '
        Me.Panel10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel10.Controls.Add(Me.cmdRKVCleanUp)
        Me.Panel10.Controls.Add(Me.cmdCleanDrawingRef)
        Me.Panel10.Controls.Add(Me.GroupBox10)
        Me.Panel10.Location = New System.Drawing.Point(3, 178)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(840, 80)
        Me.Panel10.TabIndex = 2
        '
        'cmdRKVCleanUp
        '
        Me.cmdRKVCleanUp.Location = New System.Drawing.Point(10, 6)
        Me.cmdRKVCleanUp.Name = "cmdRKVCleanUp"
        Me.cmdRKVCleanUp.Size = New System.Drawing.Size(220, 30)
        Me.cmdRKVCleanUp.TabIndex = 0
        Me.cmdRKVCleanUp.Text = "RKV Daten bereinigen"
        Me.toolMain.SetToolTip(Me.cmdRKVCleanUp, "Objekte einer Zeichnung aus den RKV-Tabellen entfernen.")
        Me.cmdRKVCleanUp.UseVisualStyleBackColor = True
        '
        'cmdCleanDrawingRef
        '
        Me.cmdCleanDrawingRef.Location = New System.Drawing.Point(10, 42)
        Me.cmdCleanDrawingRef.Name = "cmdCleanDrawingRef"
        Me.cmdCleanDrawingRef.Size = New System.Drawing.Size(220, 30)
        Me.cmdCleanDrawingRef.TabIndex = 1
        Me.cmdCleanDrawingRef.Text = "Planverweise bereinigen"
        Me.toolMain.SetToolTip(Me.cmdCleanDrawingRef, "Nicht mehr benötigte Planverweise beenden.")
        Me.cmdCleanDrawingRef.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.Controls.Add(Me.TextBox10)
        Me.GroupBox10.Location = New System.Drawing.Point(240, 3)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(590, 74)
        Me.GroupBox10.TabIndex = 2
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Bereinigung"
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox10.Location = New System.Drawing.Point(3, 16)
        Me.TextBox10.Multiline = True
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(584, 55)
        Me.TextBox10.TabIndex = 0
        Me.TextBox10.TabStop = False
        Me.TextBox10.Text = "RKV Daten bereinigen entfernt die Objekte einer Zeichnung aus den RKV-Tabellen. Planverweise bereinigen beendet Verweise ohne Raum oder Dokument sowie Verweise auf nicht vorhandene Plandateien."
        '
        'tpModuleNames
        '
        Me.tpModuleNames.Controls.Add(Me.TableLayoutPanel2)
        Me.tpModuleNames.Location = New System.Drawing.Point(4, 22)
        Me.tpModuleNames.Name = "tpModuleNames"
        Me.tpModuleNames.Padding = New System.Windows.Forms.Padding(3)
        Me.tpModuleNames.Size = New System.Drawing.Size(892, 574)
        Me.tpModuleNames.TabIndex = 3
        Me.tpModuleNames.Text = "Modulnamen"
        Me.tpModuleNames.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbModulnamen, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.dgAnzeigetexte, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdSaveModulname, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdClose, 3, 2)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(886, 568)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.Location = New System.Drawing.Point(3, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Modul"
        '
        'cbModulnamen
        '
        Me.cbModulnamen.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbModulnamen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbModulnamen.FormattingEnabled = True
        Me.cbModulnamen.Location = New System.Drawing.Point(63, 5)
        Me.cbModulnamen.Name = "cbModulnamen"
        Me.cbModulnamen.Size = New System.Drawing.Size(350, 21)
        Me.cbModulnamen.TabIndex = 1
        Me.toolMain.SetToolTip(Me.cbModulnamen, "Modul, dessen Anzeigetexte bearbeitet werden.")
        '
        'dgAnzeigetexte
        '
        Me.dgAnzeigetexte.AllowUserToAddRows = False
        Me.dgAnzeigetexte.AllowUserToDeleteRows = False
        Me.dgAnzeigetexte.BackgroundColor = System.Drawing.Color.White
        Me.dgAnzeigetexte.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel2.SetColumnSpan(Me.dgAnzeigetexte, 4)
        Me.dgAnzeigetexte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAnzeigetexte.Location = New System.Drawing.Point(3, 35)
        Me.dgAnzeigetexte.MultiSelect = False
        Me.dgAnzeigetexte.Name = "dgAnzeigetexte"
        Me.dgAnzeigetexte.RowHeadersWidth = 25
        Me.dgAnzeigetexte.Size = New System.Drawing.Size(880, 494)
        Me.dgAnzeigetexte.TabIndex = 2
        '
        'cmdSaveModulname
        '
        Me.cmdSaveModulname.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveModulname.Location = New System.Drawing.Point(579, 535)
        Me.cmdSaveModulname.Name = "cmdSaveModulname"
        Me.cmdSaveModulname.Size = New System.Drawing.Size(134, 28)
        Me.cmdSaveModulname.TabIndex = 3
        Me.cmdSaveModulname.Text = "Speichern"
        Me.toolMain.SetToolTip(Me.cmdSaveModulname, "Geänderte Anzeigetexte speichern.")
        Me.cmdSaveModulname.UseVisualStyleBackColor = True
        Me.cmdSaveModulname.Enabled = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(719, 535)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(164, 28)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "Änderungen verwerfen"
        Me.toolMain.SetToolTip(Me.cmdClose, "Nicht gespeicherte Änderungen verwerfen und neu laden.")
        Me.cmdClose.UseVisualStyleBackColor = True
        Me.cmdClose.Enabled = False
        '
        'tabDokumente
        '
        Me.tabDokumente.Controls.Add(Me.dgOrdner)
        Me.tabDokumente.Controls.Add(Me.tbFehler)
        Me.tabDokumente.Controls.Add(Me.Panel11)
        Me.tabDokumente.Controls.Add(Me.Panel12)
        Me.tabDokumente.Location = New System.Drawing.Point(4, 22)
        Me.tabDokumente.Name = "tabDokumente"
        Me.tabDokumente.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDokumente.Size = New System.Drawing.Size(892, 574)
        Me.tabDokumente.TabIndex = 4
        Me.tabDokumente.Text = "Dokumente"
        Me.tabDokumente.UseVisualStyleBackColor = True
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel12.Controls.Add(Me.TextBox11)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(3, 3)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(886, 110)
        Me.Panel12.TabIndex = 0
        '
        'TextBox11
        '
        Me.TextBox11.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox11.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox11.Location = New System.Drawing.Point(0, 0)
        Me.TextBox11.Multiline = True
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.ReadOnly = True
        Me.TextBox11.Size = New System.Drawing.Size(886, 36)
        Me.TextBox11.TabIndex = 0
        Me.TextBox11.TabStop = False
        Me.TextBox11.Text = "Verschiebt alle Dokumente einer Kategorie in einen neuen Ordner und passt die Pfade in der Datenbank sowie den Ordnernamen der Kategorie an. Zuerst die Vorschau erstellen, dann die Ordner anpassen."
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Label15)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmbKat)
        Me.FlowLayoutPanel1.Controls.Add(Me.cndCmbReload)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label16)
        Me.FlowLayoutPanel1.Controls.Add(Me.tbNeuerWert)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdRefresh)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdOrdnerAnpassen)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button2)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 36)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(886, 74)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label15.Location = New System.Drawing.Point(3, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Kategorie"
        '
        'cmbKat
        '
        Me.cmbKat.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.cmbKat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKat.FormattingEnabled = True
        Me.cmbKat.Location = New System.Drawing.Point(60, 4)
        Me.cmbKat.Name = "cmbKat"
        Me.cmbKat.Size = New System.Drawing.Size(320, 21)
        Me.cmbKat.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmbKat, "Dokumentkategorie, deren Ordner angepasst wird.")
        '
        'cndCmbReload
        '
        Me.cndCmbReload.Location = New System.Drawing.Point(386, 3)
        Me.cndCmbReload.Name = "cndCmbReload"
        Me.cndCmbReload.Size = New System.Drawing.Size(110, 25)
        Me.cndCmbReload.TabIndex = 2
        Me.cndCmbReload.Text = "Liste neu laden"
        Me.ToolTip1.SetToolTip(Me.cndCmbReload, "Kategorien neu laden.")
        Me.cndCmbReload.UseVisualStyleBackColor = True
        Me.FlowLayoutPanel1.SetFlowBreak(Me.cndCmbReload, True)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label16.Location = New System.Drawing.Point(3, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 13)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "Neuer Ordnername"
        '
        'tbNeuerWert
        '
        Me.tbNeuerWert.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbNeuerWert.Location = New System.Drawing.Point(105, 38)
        Me.tbNeuerWert.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.tbNeuerWert.Name = "tbNeuerWert"
        Me.tbNeuerWert.Size = New System.Drawing.Size(150, 20)
        Me.tbNeuerWert.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.tbNeuerWert, "Neuer Name des Kategorieordners (wird in Großbuchstaben übernommen).")
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Location = New System.Drawing.Point(261, 37)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(130, 25)
        Me.cmdRefresh.TabIndex = 5
        Me.cmdRefresh.Text = "Vorschau erstellen"
        Me.ToolTip1.SetToolTip(Me.cmdRefresh, "Dokumente der Kategorie mit altem und neuem Ordner auflisten.")
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'cmdOrdnerAnpassen
        '
        Me.cmdOrdnerAnpassen.Location = New System.Drawing.Point(397, 37)
        Me.cmdOrdnerAnpassen.Name = "cmdOrdnerAnpassen"
        Me.cmdOrdnerAnpassen.Size = New System.Drawing.Size(130, 25)
        Me.cmdOrdnerAnpassen.TabIndex = 6
        Me.cmdOrdnerAnpassen.Text = "Ordner anpassen"
        Me.ToolTip1.SetToolTip(Me.cmdOrdnerAnpassen, "Dokumente verschieben, Pfade und Kategorieordner ändern.")
        Me.cmdOrdnerAnpassen.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(533, 37)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(180, 25)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Baubestandspfade umstellen"
        Me.ToolTip1.SetToolTip(Me.Button2, "Pfade der Kategorie 9 von DOKUMENTATION auf BAUBESTANDSDOKUMENTATION ändern (nur Datenbank).")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.lbAnzahl)
        Me.Panel11.Controls.Add(Me.DataGridFilterBox1)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(3, 113)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(886, 30)
        Me.Panel11.TabIndex = 1
        '
        'lbAnzahl
        '
        Me.lbAnzahl.AutoSize = True
        Me.lbAnzahl.Location = New System.Drawing.Point(3, 9)
        Me.lbAnzahl.Name = "lbAnzahl"
        Me.lbAnzahl.Size = New System.Drawing.Size(54, 13)
        Me.lbAnzahl.TabIndex = 0
        Me.lbAnzahl.Text = "Anzahl: 0"
        '
        'DataGridFilterBox1
        '
        Me.DataGridFilterBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridFilterBox1.DataGridView = Me.dgOrdner
        Me.DataGridFilterBox1.Location = New System.Drawing.Point(630, 5)
        Me.DataGridFilterBox1.Name = "DataGridFilterBox1"
        Me.DataGridFilterBox1.Size = New System.Drawing.Size(250, 20)
        Me.DataGridFilterBox1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.DataGridFilterBox1, "Suchtext zum Filtern der Liste.")
        '
        'dgOrdner
        '
        Me.dgOrdner.AllowUserToAddRows = False
        Me.dgOrdner.AllowUserToDeleteRows = False
        Me.dgOrdner.BackgroundColor = System.Drawing.Color.White
        Me.dgOrdner.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgOrdner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgOrdner.Location = New System.Drawing.Point(3, 143)
        Me.dgOrdner.Name = "dgOrdner"
        Me.dgOrdner.RowHeadersWidth = 25
        Me.dgOrdner.Size = New System.Drawing.Size(886, 348)
        Me.dgOrdner.TabIndex = 2
        '
        'tbFehler
        '
        Me.tbFehler.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tbFehler.Location = New System.Drawing.Point(3, 491)
        Me.tbFehler.Multiline = True
        Me.tbFehler.Name = "tbFehler"
        Me.tbFehler.ReadOnly = True
        Me.tbFehler.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbFehler.Size = New System.Drawing.Size(886, 80)
        Me.tbFehler.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.tbFehler, "Dokumente, die nicht verschoben werden konnten.")
        '
        'tabInfoterminal
        '
        Me.tabInfoterminal.Controls.Add(Me.Label2)
        Me.tabInfoterminal.Controls.Add(Me.Panel7)
        Me.tabInfoterminal.Controls.Add(Me.GroupBox4)
        Me.tabInfoterminal.Controls.Add(Me.lblInfo)
        Me.tabInfoterminal.Location = New System.Drawing.Point(4, 22)
        Me.tabInfoterminal.Name = "tabInfoterminal"
        Me.tabInfoterminal.Padding = New System.Windows.Forms.Padding(3)
        Me.tabInfoterminal.Size = New System.Drawing.Size(892, 574)
        Me.tabInfoterminal.TabIndex = 5
        Me.tabInfoterminal.Text = "Infoterminal"
        Me.tabInfoterminal.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(216, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Daten des Infoterminals neu aufbauen"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label7)
        Me.Panel7.Controls.Add(Me.cmbGVersion)
        Me.Panel7.Controls.Add(Me.Label4)
        Me.Panel7.Controls.Add(Me.cmbGVersionBHLL)
        Me.Panel7.Controls.Add(Me.btUpdateInfoterminal)
        Me.Panel7.Location = New System.Drawing.Point(10, 36)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(480, 112)
        Me.Panel7.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Version Institut"
        '
        'cmbGVersion
        '
        Me.cmbGVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGVersion.FormattingEnabled = True
        Me.cmbGVersion.Location = New System.Drawing.Point(120, 9)
        Me.cmbGVersion.Name = "cmbGVersion"
        Me.cmbGVersion.Size = New System.Drawing.Size(340, 21)
        Me.cmbGVersion.TabIndex = 1
        Me.toolMain.SetToolTip(Me.cmbGVersion, "Belegungsversion für das Institut (000014-001).")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Version BHLL"
        '
        'cmbGVersionBHLL
        '
        Me.cmbGVersionBHLL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGVersionBHLL.FormattingEnabled = True
        Me.cmbGVersionBHLL.Location = New System.Drawing.Point(120, 41)
        Me.cmbGVersionBHLL.Name = "cmbGVersionBHLL"
        Me.cmbGVersionBHLL.Size = New System.Drawing.Size(340, 21)
        Me.cmbGVersionBHLL.TabIndex = 3
        Me.toolMain.SetToolTip(Me.cmbGVersionBHLL, "Belegungsversion für die BHLL (000004-001).")
        '
        'btUpdateInfoterminal
        '
        Me.btUpdateInfoterminal.Location = New System.Drawing.Point(120, 74)
        Me.btUpdateInfoterminal.Name = "btUpdateInfoterminal"
        Me.btUpdateInfoterminal.Size = New System.Drawing.Size(200, 28)
        Me.btUpdateInfoterminal.TabIndex = 4
        Me.btUpdateInfoterminal.Text = "Infoterminal aktualisieren"
        Me.toolMain.SetToolTip(Me.btUpdateInfoterminal, "Infoterminal-Daten mit den gewählten Versionen neu aufbauen.")
        Me.btUpdateInfoterminal.UseVisualStyleBackColor = True
        Me.btUpdateInfoterminal.Enabled = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.TextBox4)
        Me.GroupBox4.Location = New System.Drawing.Point(500, 36)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(380, 112)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Infoterminal"
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox4.Location = New System.Drawing.Point(3, 16)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(374, 93)
        Me.TextBox4.TabIndex = 0
        Me.TextBox4.TabStop = False
        Me.TextBox4.Text = "Löscht die Daten des Infoterminals und baut sie für Institut und BHLL mit den gewählten Belegungsversionen neu auf. Bei einem Fehler werden alle Änderungen zurückgenommen."
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(10, 160)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(0, 13)
        Me.lblInfo.TabIndex = 3
        '
        'tpRKVImport
        '
        Me.tpRKVImport.Controls.Add(Me.Label6)
        Me.tpRKVImport.Controls.Add(Me.bRKVImport)
        Me.tpRKVImport.Controls.Add(Me.GroupBox13)
        Me.tpRKVImport.Controls.Add(Me.Label12)
        Me.tpRKVImport.Controls.Add(Me.bRKVMaterialImport)
        Me.tpRKVImport.Controls.Add(Me.GroupBox14)
        Me.tpRKVImport.Location = New System.Drawing.Point(4, 22)
        Me.tpRKVImport.Name = "tpRKVImport"
        Me.tpRKVImport.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRKVImport.Size = New System.Drawing.Size(892, 574)
        Me.tpRKVImport.TabIndex = 6
        Me.tpRKVImport.Text = "RKV Import"
        Me.tpRKVImport.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "RKV Plandaten"
        '
        'bRKVImport
        '
        Me.bRKVImport.Location = New System.Drawing.Point(10, 52)
        Me.bRKVImport.Name = "bRKVImport"
        Me.bRKVImport.Size = New System.Drawing.Size(220, 30)
        Me.bRKVImport.TabIndex = 1
        Me.bRKVImport.Text = "RKV Daten importieren"
        Me.toolMain.SetToolTip(Me.bRKVImport, "Plandaten in die RKV-Datenbank importieren.")
        Me.bRKVImport.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.Controls.Add(Me.TextBox14)
        Me.GroupBox13.Location = New System.Drawing.Point(240, 30)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(590, 74)
        Me.GroupBox13.TabIndex = 2
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "RKV Import"
        '
        'TextBox14
        '
        Me.TextBox14.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox14.Location = New System.Drawing.Point(3, 16)
        Me.TextBox14.Multiline = True
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.ReadOnly = True
        Me.TextBox14.Size = New System.Drawing.Size(584, 55)
        Me.TextBox14.TabIndex = 0
        Me.TextBox14.TabStop = False
        Me.TextBox14.Text = "Öffnet den Import der Plandaten aus RKV-View und AutoCAD in die RKV-Datenbank. Der Import ist auch über das Menü des RKV-View erreichbar."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Materialdaten"
        '
        'bRKVMaterialImport
        '
        Me.bRKVMaterialImport.Location = New System.Drawing.Point(10, 162)
        Me.bRKVMaterialImport.Name = "bRKVMaterialImport"
        Me.bRKVMaterialImport.Size = New System.Drawing.Size(220, 30)
        Me.bRKVMaterialImport.TabIndex = 4
        Me.bRKVMaterialImport.Text = "Materialdaten importieren"
        Me.toolMain.SetToolTip(Me.bRKVMaterialImport, "Materialscheine aus einer Textdatei importieren.")
        Me.bRKVMaterialImport.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox14.Controls.Add(Me.TextBox15)
        Me.GroupBox14.Location = New System.Drawing.Point(240, 140)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(590, 74)
        Me.GroupBox14.TabIndex = 5
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Materialdaten Import"
        '
        'TextBox15
        '
        Me.TextBox15.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox15.Location = New System.Drawing.Point(3, 16)
        Me.TextBox15.Multiline = True
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.ReadOnly = True
        Me.TextBox15.Size = New System.Drawing.Size(584, 55)
        Me.TextBox15.TabIndex = 0
        Me.TextBox15.TabStop = False
        Me.TextBox15.Text = "Liest eine Textdatei mit Materialscheinen ein und übernimmt neue Buchungen in die Kontierung. Bereits vorhandene Buchungen werden übersprungen."
        '
        'colDelete
        '
        Me.colDelete.HeaderText = ""
        Me.colDelete.Name = "colDelete"
        Me.colDelete.Width = 30
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Textdateien (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
        Me.OpenFileDialog1.Title = "Materialdaten auswählen"
        '
        'DraralioDataTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Tabcontrol)
        Me.Controls.Add(Me.panTop)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "DraralioDataTools"
        Me.Size = New System.Drawing.Size(900, 650)
        CType(Me.dgAbteilungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgAnzeigetexte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgOrdner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTop.ResumeLayout(False)
        Me.Tabcontrol.ResumeLayout(False)
        Me.tpFunctions.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.tpCleanKostAbt.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.panelAbt.ResumeLayout(False)
        Me.panelAbt.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tpCleanRKV.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.tpModuleNames.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.tabDokumente.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.tabInfoterminal.ResumeLayout(False)
        Me.tabInfoterminal.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tpRKVImport.ResumeLayout(False)
        Me.tpRKVImport.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
