<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFehlendeRaumzuweisung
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFehlendeRaumzuweisung))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdDel = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmbBereiche = New System.Windows.Forms.ComboBox()
        Me.dgRaum = New TORTERIO.TORTERIO_DataGridView()
        Me.cmsRaum = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsAlle = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsKeine = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsUmkehren = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbAnzahl = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.picFilter = New System.Windows.Forms.PictureBox()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.dgRaum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsRaum.SuspendLayout()
        CType(Me.picFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 79.75309!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.24691!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdDel, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdClose, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(310, 241)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(405, 28)
        Me.TableLayoutPanel2.TabIndex = 109
        '
        'cmdDel
        '
        Me.cmdDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDel.Image = CType(resources.GetObject("cmdDel.Image"), System.Drawing.Image)
        Me.cmdDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDel.Location = New System.Drawing.Point(120, 3)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(200, 22)
        Me.cmdDel.TabIndex = 0
        Me.cmdDel.Text = "Löschen der Ausgewählten Räume"
        Me.cmdDel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDel.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(326, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 22)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmbBereiche
        '
        Me.cmbBereiche.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBereiche.FormattingEnabled = True
        Me.cmbBereiche.Location = New System.Drawing.Point(101, 10)
        Me.cmbBereiche.Name = "cmbBereiche"
        Me.cmbBereiche.Size = New System.Drawing.Size(272, 21)
        Me.cmbBereiche.TabIndex = 110
        '
        'dgRaum
        '
        Me.dgRaum.AllowUserToAddRows = False
        Me.dgRaum.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Cornsilk
        Me.dgRaum.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRaum.BackgroundColor = System.Drawing.Color.White
        Me.dgRaum.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgRaum.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgRaum.ContextMenuStrip = Me.cmsRaum
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgRaum.EnableHeadersVisualStyles = False
        Me.dgRaum.Location = New System.Drawing.Point(9, 43)
        Me.dgRaum.Margin = New System.Windows.Forms.Padding(0)
        Me.dgRaum.MultiSelect = False
        Me.dgRaum.Name = "dgRaum"
        Me.dgRaum.RowHeadersWidth = 25
        Me.dgRaum.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgRaum.ShowEditingIcon = False
        Me.dgRaum.Size = New System.Drawing.Size(706, 195)
        Me.dgRaum.TabIndex = 111
        '
        'cmsRaum
        '
        Me.cmsRaum.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsAlle, Me.cmsKeine, Me.cmsUmkehren})
        Me.cmsRaum.Name = "cmsRaum"
        Me.cmsRaum.Size = New System.Drawing.Size(177, 70)
        '
        'cmsAlle
        '
        Me.cmsAlle.Name = "cmsAlle"
        Me.cmsAlle.Size = New System.Drawing.Size(176, 22)
        Me.cmsAlle.Text = "Alle auswählen"
        '
        'cmsKeine
        '
        Me.cmsKeine.Name = "cmsKeine"
        Me.cmsKeine.Size = New System.Drawing.Size(176, 22)
        Me.cmsKeine.Text = "Keine auswählen"
        '
        'cmsUmkehren
        '
        Me.cmsUmkehren.Name = "cmsUmkehren"
        Me.cmsUmkehren.Size = New System.Drawing.Size(176, 22)
        Me.cmsUmkehren.Text = "Auswahl umkehren"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 112
        Me.Label1.Text = "Auswahl Bereich"
        '
        'lbAnzahl
        '
        Me.lbAnzahl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAnzahl.AutoSize = True
        Me.lbAnzahl.Location = New System.Drawing.Point(427, 15)
        Me.lbAnzahl.Name = "lbAnzahl"
        Me.lbAnzahl.Size = New System.Drawing.Size(47, 13)
        Me.lbAnzahl.TabIndex = 113
        Me.lbAnzahl.Text = "lbAnzahl"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.Panel2.Location = New System.Drawing.Point(12, 37)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(699, 3)
        Me.Panel2.TabIndex = 114
        '
        'picFilter
        '
        Me.picFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picFilter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.picFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFilter.Image = CType(resources.GetObject("picFilter.Image"), System.Drawing.Image)
        Me.picFilter.Location = New System.Drawing.Point(690, 10)
        Me.picFilter.Name = "picFilter"
        Me.picFilter.Size = New System.Drawing.Size(22, 22)
        Me.picFilter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFilter.TabIndex = 116
        Me.picFilter.TabStop = False
        '
        'txtFilter
        '
        Me.txtFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter.ForeColor = System.Drawing.Color.Gray
        Me.txtFilter.Location = New System.Drawing.Point(515, 10)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(176, 22)
        Me.txtFilter.TabIndex = 115
        Me.txtFilter.Text = "Suchtext hier eingeben..."
        '
        'FFehlendeRaumzuweisung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(727, 281)
        Me.Controls.Add(Me.picFilter)
        Me.Controls.Add(Me.txtFilter)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbAnzahl)
        Me.Controls.Add(Me.dgRaum)
        Me.Controls.Add(Me.cmbBereiche)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FFehlendeRaumzuweisung"
        Me.Text = "Fehlende Raumzuweisung"
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.dgRaum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsRaum.ResumeLayout(False)
        CType(Me.picFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmbBereiche As System.Windows.Forms.ComboBox
    Friend WithEvents dgRaum As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbAnzahl As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmsRaum As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsAlle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsKeine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUmkehren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picFilter As System.Windows.Forms.PictureBox
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
End Class
