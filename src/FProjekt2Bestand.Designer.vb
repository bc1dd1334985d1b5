<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FProjekt2Bestand
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FProjekt2Bestand))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmbProjektsplaene = New System.Windows.Forms.ComboBox()
        Me.cmbLiegenschaft = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkGrob = New System.Windows.Forms.CheckBox()
        Me.chkDetail = New System.Windows.Forms.CheckBox()
        Me.chkFlaeche = New System.Windows.Forms.CheckBox()
        Me.chkKosten = New System.Windows.Forms.CheckBox()
        Me.chkReinigung = New System.Windows.Forms.CheckBox()
        Me.chkParkplatz = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbGrobNach = New System.Windows.Forms.ComboBox()
        Me.cmbFlaecheNach = New System.Windows.Forms.ComboBox()
        Me.cmbKostenNach = New System.Windows.Forms.ComboBox()
        Me.cmbReinigungNach = New System.Windows.Forms.ComboBox()
        Me.cmbGrobVon = New System.Windows.Forms.ComboBox()
        Me.cmbFlaecheVon = New System.Windows.Forms.ComboBox()
        Me.cmbKostenVon = New System.Windows.Forms.ComboBox()
        Me.cmbReinigungVon = New System.Windows.Forms.ComboBox()
        Me.dgBeleg = New TORTERIO.TORTERIO_DataGridView()
        Me.dgParkplatz = New TORTERIO.TORTERIO_DataGridView()
        Me.picGrob = New System.Windows.Forms.PictureBox()
        Me.pciDetail = New System.Windows.Forms.PictureBox()
        Me.picFlaeche = New System.Windows.Forms.PictureBox()
        Me.picKosten = New System.Windows.Forms.PictureBox()
        Me.picReinigung = New System.Windows.Forms.PictureBox()
        Me.PicParkplatz = New System.Windows.Forms.PictureBox()
        Me.chkAllAnzeigen = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgBeleg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgParkplatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGrob, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pciDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFlaeche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picKosten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picReinigung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicParkplatz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 59.29648!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.70352!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdSave, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdClose, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(593, 400)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(199, 28)
        Me.TableLayoutPanel2.TabIndex = 108
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(24, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(90, 22)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Übernehmen"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(120, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 22)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmbProjektsplaene
        '
        Me.cmbProjektsplaene.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProjektsplaene.FormattingEnabled = True
        Me.cmbProjektsplaene.Location = New System.Drawing.Point(55, 25)
        Me.cmbProjektsplaene.Name = "cmbProjektsplaene"
        Me.cmbProjektsplaene.Size = New System.Drawing.Size(470, 21)
        Me.cmbProjektsplaene.TabIndex = 109
        '
        'cmbLiegenschaft
        '
        Me.cmbLiegenschaft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLiegenschaft.Enabled = False
        Me.cmbLiegenschaft.FormattingEnabled = True
        Me.cmbLiegenschaft.Location = New System.Drawing.Point(55, 53)
        Me.cmbLiegenschaft.Name = "cmbLiegenschaft"
        Me.cmbLiegenschaft.Size = New System.Drawing.Size(470, 21)
        Me.cmbLiegenschaft.TabIndex = 110
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "Quelle"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 13)
        Me.Label2.TabIndex = 112
        Me.Label2.Text = "Ziel"
        '
        'chkGrob
        '
        Me.chkGrob.AutoSize = True
        Me.chkGrob.Location = New System.Drawing.Point(30, 23)
        Me.chkGrob.Name = "chkGrob"
        Me.chkGrob.Size = New System.Drawing.Size(93, 17)
        Me.chkGrob.TabIndex = 113
        Me.chkGrob.Text = "Grobbelegung"
        Me.chkGrob.UseVisualStyleBackColor = True
        '
        'chkDetail
        '
        Me.chkDetail.AutoSize = True
        Me.chkDetail.Location = New System.Drawing.Point(30, 51)
        Me.chkDetail.Name = "chkDetail"
        Me.chkDetail.Size = New System.Drawing.Size(97, 17)
        Me.chkDetail.TabIndex = 114
        Me.chkDetail.Text = "Detailbelegung"
        Me.chkDetail.UseVisualStyleBackColor = True
        '
        'chkFlaeche
        '
        Me.chkFlaeche.AutoSize = True
        Me.chkFlaeche.Location = New System.Drawing.Point(30, 142)
        Me.chkFlaeche.Name = "chkFlaeche"
        Me.chkFlaeche.Size = New System.Drawing.Size(125, 17)
        Me.chkFlaeche.TabIndex = 115
        Me.chkFlaeche.Text = "Flächenmanagement"
        Me.chkFlaeche.UseVisualStyleBackColor = True
        '
        'chkKosten
        '
        Me.chkKosten.AutoSize = True
        Me.chkKosten.Location = New System.Drawing.Point(30, 170)
        Me.chkKosten.Name = "chkKosten"
        Me.chkKosten.Size = New System.Drawing.Size(120, 17)
        Me.chkKosten.TabIndex = 116
        Me.chkKosten.Text = "Kostenmanagement"
        Me.chkKosten.UseVisualStyleBackColor = True
        '
        'chkReinigung
        '
        Me.chkReinigung.AutoSize = True
        Me.chkReinigung.Location = New System.Drawing.Point(30, 198)
        Me.chkReinigung.Name = "chkReinigung"
        Me.chkReinigung.Size = New System.Drawing.Size(140, 17)
        Me.chkReinigung.TabIndex = 117
        Me.chkReinigung.Text = "Reinigungsmanagement"
        Me.chkReinigung.UseVisualStyleBackColor = True
        '
        'chkParkplatz
        '
        Me.chkParkplatz.AutoSize = True
        Me.chkParkplatz.Location = New System.Drawing.Point(30, 226)
        Me.chkParkplatz.Name = "chkParkplatz"
        Me.chkParkplatz.Size = New System.Drawing.Size(131, 17)
        Me.chkParkplatz.TabIndex = 118
        Me.chkParkplatz.Text = "Parkplatzmanagement"
        Me.chkParkplatz.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 253.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 184.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 156.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.chkGrob, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDetail, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.chkReinigung, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.chkFlaeche, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkKosten, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbGrobNach, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbFlaecheNach, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbKostenNach, 4, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbReinigungNach, 4, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbGrobVon, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbFlaecheVon, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbKostenVon, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbReinigungVon, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.dgBeleg, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dgParkplatz, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.chkParkplatz, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.picGrob, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pciDetail, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.picFlaeche, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.picKosten, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.picReinigung, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.PicParkplatz, 0, 6)
        Me.TableLayoutPanel1.Enabled = False
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(15, 80)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(773, 314)
        Me.TableLayoutPanel1.TabIndex = 119
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(436, 3)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 120
        Me.Label3.Text = "von Version"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(620, 3)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 121
        Me.Label4.Text = "nach Version"
        '
        'cmbGrobNach
        '
        Me.cmbGrobNach.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbGrobNach.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGrobNach.FormattingEnabled = True
        Me.cmbGrobNach.Location = New System.Drawing.Point(620, 23)
        Me.cmbGrobNach.Name = "cmbGrobNach"
        Me.cmbGrobNach.Size = New System.Drawing.Size(150, 21)
        Me.cmbGrobNach.TabIndex = 119
        '
        'cmbFlaecheNach
        '
        Me.cmbFlaecheNach.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFlaecheNach.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFlaecheNach.FormattingEnabled = True
        Me.cmbFlaecheNach.Location = New System.Drawing.Point(620, 142)
        Me.cmbFlaecheNach.Name = "cmbFlaecheNach"
        Me.cmbFlaecheNach.Size = New System.Drawing.Size(150, 21)
        Me.cmbFlaecheNach.TabIndex = 119
        '
        'cmbKostenNach
        '
        Me.cmbKostenNach.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbKostenNach.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKostenNach.FormattingEnabled = True
        Me.cmbKostenNach.Location = New System.Drawing.Point(620, 170)
        Me.cmbKostenNach.Name = "cmbKostenNach"
        Me.cmbKostenNach.Size = New System.Drawing.Size(150, 21)
        Me.cmbKostenNach.TabIndex = 119
        '
        'cmbReinigungNach
        '
        Me.cmbReinigungNach.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbReinigungNach.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReinigungNach.FormattingEnabled = True
        Me.cmbReinigungNach.Location = New System.Drawing.Point(620, 198)
        Me.cmbReinigungNach.Name = "cmbReinigungNach"
        Me.cmbReinigungNach.Size = New System.Drawing.Size(150, 21)
        Me.cmbReinigungNach.TabIndex = 119
        '
        'cmbGrobVon
        '
        Me.cmbGrobVon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbGrobVon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGrobVon.FormattingEnabled = True
        Me.cmbGrobVon.Location = New System.Drawing.Point(436, 23)
        Me.cmbGrobVon.Name = "cmbGrobVon"
        Me.cmbGrobVon.Size = New System.Drawing.Size(178, 21)
        Me.cmbGrobVon.TabIndex = 122
        '
        'cmbFlaecheVon
        '
        Me.cmbFlaecheVon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFlaecheVon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFlaecheVon.FormattingEnabled = True
        Me.cmbFlaecheVon.Location = New System.Drawing.Point(436, 142)
        Me.cmbFlaecheVon.Name = "cmbFlaecheVon"
        Me.cmbFlaecheVon.Size = New System.Drawing.Size(178, 21)
        Me.cmbFlaecheVon.TabIndex = 122
        '
        'cmbKostenVon
        '
        Me.cmbKostenVon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbKostenVon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKostenVon.FormattingEnabled = True
        Me.cmbKostenVon.Location = New System.Drawing.Point(436, 170)
        Me.cmbKostenVon.Name = "cmbKostenVon"
        Me.cmbKostenVon.Size = New System.Drawing.Size(178, 21)
        Me.cmbKostenVon.TabIndex = 122
        '
        'cmbReinigungVon
        '
        Me.cmbReinigungVon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbReinigungVon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReinigungVon.FormattingEnabled = True
        Me.cmbReinigungVon.Location = New System.Drawing.Point(436, 198)
        Me.cmbReinigungVon.Name = "cmbReinigungVon"
        Me.cmbReinigungVon.Size = New System.Drawing.Size(178, 21)
        Me.cmbReinigungVon.TabIndex = 122
        '
        'dgBeleg
        '
        Me.dgBeleg.AllowUserToAddRows = False
        Me.dgBeleg.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Cornsilk
        Me.dgBeleg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgBeleg.BackgroundColor = System.Drawing.Color.White
        Me.dgBeleg.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgBeleg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgBeleg, 3)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgBeleg.EnableHeadersVisualStyles = False
        Me.dgBeleg.Location = New System.Drawing.Point(180, 48)
        Me.dgBeleg.Margin = New System.Windows.Forms.Padding(0)
        Me.dgBeleg.MultiSelect = False
        Me.dgBeleg.Name = "dgBeleg"
        Me.dgBeleg.RowHeadersWidth = 25
        Me.dgBeleg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgBeleg.ShowEditingIcon = False
        Me.dgBeleg.Size = New System.Drawing.Size(593, 91)
        Me.dgBeleg.TabIndex = 123
        '
        'dgParkplatz
        '
        Me.dgParkplatz.AllowUserToAddRows = False
        Me.dgParkplatz.AllowUserToDeleteRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Cornsilk
        Me.dgParkplatz.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgParkplatz.BackgroundColor = System.Drawing.Color.White
        Me.dgParkplatz.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgParkplatz.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgParkplatz, 3)
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgParkplatz.EnableHeadersVisualStyles = False
        Me.dgParkplatz.Location = New System.Drawing.Point(180, 223)
        Me.dgParkplatz.Margin = New System.Windows.Forms.Padding(0)
        Me.dgParkplatz.MultiSelect = False
        Me.dgParkplatz.Name = "dgParkplatz"
        Me.dgParkplatz.RowHeadersWidth = 25
        Me.dgParkplatz.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgParkplatz.ShowEditingIcon = False
        Me.dgParkplatz.Size = New System.Drawing.Size(593, 91)
        Me.dgParkplatz.TabIndex = 124
        '
        'picGrob
        '
        Me.picGrob.Image = CType(resources.GetObject("picGrob.Image"), System.Drawing.Image)
        Me.picGrob.Location = New System.Drawing.Point(3, 23)
        Me.picGrob.Name = "picGrob"
        Me.picGrob.Size = New System.Drawing.Size(20, 20)
        Me.picGrob.TabIndex = 125
        Me.picGrob.TabStop = False
        '
        'pciDetail
        '
        Me.pciDetail.Image = CType(resources.GetObject("pciDetail.Image"), System.Drawing.Image)
        Me.pciDetail.Location = New System.Drawing.Point(3, 51)
        Me.pciDetail.Name = "pciDetail"
        Me.pciDetail.Size = New System.Drawing.Size(20, 20)
        Me.pciDetail.TabIndex = 125
        Me.pciDetail.TabStop = False
        '
        'picFlaeche
        '
        Me.picFlaeche.Image = CType(resources.GetObject("picFlaeche.Image"), System.Drawing.Image)
        Me.picFlaeche.Location = New System.Drawing.Point(3, 142)
        Me.picFlaeche.Name = "picFlaeche"
        Me.picFlaeche.Size = New System.Drawing.Size(20, 20)
        Me.picFlaeche.TabIndex = 125
        Me.picFlaeche.TabStop = False
        '
        'picKosten
        '
        Me.picKosten.Image = CType(resources.GetObject("picKosten.Image"), System.Drawing.Image)
        Me.picKosten.Location = New System.Drawing.Point(3, 170)
        Me.picKosten.Name = "picKosten"
        Me.picKosten.Size = New System.Drawing.Size(20, 20)
        Me.picKosten.TabIndex = 125
        Me.picKosten.TabStop = False
        '
        'picReinigung
        '
        Me.picReinigung.Image = CType(resources.GetObject("picReinigung.Image"), System.Drawing.Image)
        Me.picReinigung.Location = New System.Drawing.Point(3, 198)
        Me.picReinigung.Name = "picReinigung"
        Me.picReinigung.Size = New System.Drawing.Size(20, 20)
        Me.picReinigung.TabIndex = 125
        Me.picReinigung.TabStop = False
        '
        'PicParkplatz
        '
        Me.PicParkplatz.Image = CType(resources.GetObject("PicParkplatz.Image"), System.Drawing.Image)
        Me.PicParkplatz.Location = New System.Drawing.Point(3, 226)
        Me.PicParkplatz.Name = "PicParkplatz"
        Me.PicParkplatz.Size = New System.Drawing.Size(20, 20)
        Me.PicParkplatz.TabIndex = 125
        Me.PicParkplatz.TabStop = False
        '
        'chkAllAnzeigen
        '
        Me.chkAllAnzeigen.AutoSize = True
        Me.chkAllAnzeigen.Location = New System.Drawing.Point(532, 28)
        Me.chkAllAnzeigen.Name = "chkAllAnzeigen"
        Me.chkAllAnzeigen.Size = New System.Drawing.Size(90, 17)
        Me.chkAllAnzeigen.TabIndex = 120
        Me.chkAllAnzeigen.Text = "Alle Anzeigen"
        Me.chkAllAnzeigen.UseVisualStyleBackColor = True
        '
        'FProjekt2Bestand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(804, 440)
        Me.Controls.Add(Me.chkAllAnzeigen)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbLiegenschaft)
        Me.Controls.Add(Me.cmbProjektsplaene)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FProjekt2Bestand"
        Me.Text = "Projektplan zu Bestandsplan ändern"
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.dgBeleg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgParkplatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGrob, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pciDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFlaeche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picKosten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picReinigung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicParkplatz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmbProjektsplaene As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLiegenschaft As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkGrob As System.Windows.Forms.CheckBox
    Friend WithEvents chkDetail As System.Windows.Forms.CheckBox
    Friend WithEvents chkFlaeche As System.Windows.Forms.CheckBox
    Friend WithEvents chkKosten As System.Windows.Forms.CheckBox
    Friend WithEvents chkReinigung As System.Windows.Forms.CheckBox
    Friend WithEvents chkParkplatz As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmbGrobNach As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFlaecheNach As System.Windows.Forms.ComboBox
    Friend WithEvents cmbKostenNach As System.Windows.Forms.ComboBox
    Friend WithEvents cmbReinigungNach As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbGrobVon As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFlaecheVon As System.Windows.Forms.ComboBox
    Friend WithEvents cmbKostenVon As System.Windows.Forms.ComboBox
    Friend WithEvents cmbReinigungVon As System.Windows.Forms.ComboBox
    Friend WithEvents dgBeleg As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents dgParkplatz As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents picGrob As System.Windows.Forms.PictureBox
    Friend WithEvents pciDetail As System.Windows.Forms.PictureBox
    Friend WithEvents picFlaeche As System.Windows.Forms.PictureBox
    Friend WithEvents picKosten As System.Windows.Forms.PictureBox
    Friend WithEvents picReinigung As System.Windows.Forms.PictureBox
    Friend WithEvents PicParkplatz As System.Windows.Forms.PictureBox
    Friend WithEvents chkAllAnzeigen As System.Windows.Forms.CheckBox
End Class
