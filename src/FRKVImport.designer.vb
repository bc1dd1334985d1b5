<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRKVImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRKVImport))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdImportRKV = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpDWF = New System.Windows.Forms.TabPage()
        Me.dgdwf = New TORTERIO.TORTERIO_DataGridView()
        Me.cms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsAlleGleich = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuChkSelektierte = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpDWG = New System.Windows.Forms.TabPage()
        Me.dgdwg = New TORTERIO.TORTERIO_DataGridView()
        Me.cmsDWG = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsDWGAuswahl = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuAlle = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuKeine = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuAlleOrdner = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuKeineSelektierenOrdner = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdFileAuswahl = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkCopyFiles = New System.Windows.Forms.CheckBox()
        Me.chkFilename = New System.Windows.Forms.CheckBox()
        Me.cmdCloudLoad = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.tpDWF.SuspendLayout()
        CType(Me.dgdwf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cms.SuspendLayout()
        Me.tpDWG.SuspendLayout()
        CType(Me.dgdwg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsDWG.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdImportRKV
        '
        Me.cmdImportRKV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImportRKV.Enabled = False
        Me.cmdImportRKV.Location = New System.Drawing.Point(869, 4)
        Me.cmdImportRKV.Name = "cmdImportRKV"
        Me.cmdImportRKV.Size = New System.Drawing.Size(127, 23)
        Me.cmdImportRKV.TabIndex = 139
        Me.cmdImportRKV.Text = "Import RKV Daten"
        Me.cmdImportRKV.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Enabled = False
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(1002, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Padding = New System.Windows.Forms.Padding(2, 0, 4, 0)
        Me.cmdSave.Size = New System.Drawing.Size(85, 24)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(1093, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Padding = New System.Windows.Forms.Padding(2, 0, 4, 0)
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpDWF)
        Me.TabControl1.Controls.Add(Me.tpDWG)
        Me.TabControl1.Location = New System.Drawing.Point(13, 48)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1171, 293)
        Me.TabControl1.TabIndex = 6
        '
        'tpDWF
        '
        Me.tpDWF.Controls.Add(Me.dgdwf)
        Me.tpDWF.Location = New System.Drawing.Point(4, 22)
        Me.tpDWF.Name = "tpDWF"
        Me.tpDWF.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDWF.Size = New System.Drawing.Size(1163, 267)
        Me.tpDWF.TabIndex = 0
        Me.tpDWF.Text = "RKV-View Plandaten"
        Me.tpDWF.UseVisualStyleBackColor = True
        '
        'dgdwf
        '
        Me.dgdwf.AllowUserToAddRows = False
        Me.dgdwf.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Cornsilk
        Me.dgdwf.BackgroundColor = System.Drawing.Color.White
        Me.dgdwf.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgdwf.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgdwf.ContextMenuStrip = Me.cms
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgdwf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgdwf.EnableHeadersVisualStyles = False
        Me.dgdwf.Location = New System.Drawing.Point(3, 3)
        Me.dgdwf.Margin = New System.Windows.Forms.Padding(0)
        Me.dgdwf.MultiSelect = False
        Me.dgdwf.Name = "dgdwf"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgdwf.RowHeadersWidth = 25
        Me.dgdwf.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgdwf.ShowEditingIcon = False
        Me.dgdwf.Size = New System.Drawing.Size(1157, 261)
        Me.dgdwf.TabIndex = 144
        '
        'cms
        '
        Me.cms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsAlleGleich, Me.cmnuChkSelektierte})
        Me.cms.Name = "cms"
        Me.cms.Size = New System.Drawing.Size(346, 48)
        '
        'cmsAlleGleich
        '
        Me.cmsAlleGleich.Name = "cmsAlleGleich"
        Me.cmsAlleGleich.Size = New System.Drawing.Size(345, 22)
        Me.cmsAlleGleich.Text = "Zielordner für alle gleich (von der Selektierten Zeile)"
        '
        'cmnuChkSelektierte
        '
        Me.cmnuChkSelektierte.Name = "cmnuChkSelektierte"
        Me.cmnuChkSelektierte.Size = New System.Drawing.Size(345, 22)
        Me.cmnuChkSelektierte.Text = "nur für die selektierten (Checkbox) übernehmen"
        '
        'tpDWG
        '
        Me.tpDWG.Controls.Add(Me.dgdwg)
        Me.tpDWG.Location = New System.Drawing.Point(4, 22)
        Me.tpDWG.Name = "tpDWG"
        Me.tpDWG.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDWG.Size = New System.Drawing.Size(1163, 267)
        Me.tpDWG.TabIndex = 1
        Me.tpDWG.Text = "AutoCAD - Plandaten"
        Me.tpDWG.UseVisualStyleBackColor = True
        '
        'dgdwg
        '
        Me.dgdwg.AllowUserToAddRows = False
        Me.dgdwg.AllowUserToDeleteRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Cornsilk
        Me.dgdwg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgdwg.BackgroundColor = System.Drawing.Color.White
        Me.dgdwg.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgdwg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgdwg.ContextMenuStrip = Me.cmsDWG
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgdwg.EnableHeadersVisualStyles = False
        Me.dgdwg.Location = New System.Drawing.Point(3, 3)
        Me.dgdwg.Margin = New System.Windows.Forms.Padding(0)
        Me.dgdwg.MultiSelect = False
        Me.dgdwg.Name = "dgdwg"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgdwg.RowHeadersWidth = 25
        Me.dgdwg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgdwg.ShowEditingIcon = False
        Me.dgdwg.Size = New System.Drawing.Size(1157, 261)
        Me.dgdwg.TabIndex = 145
        '
        'cmsDWG
        '
        Me.cmsDWG.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsDWGAuswahl, Me.cmnuAlle, Me.cmnuKeine, Me.cmnuAlleOrdner, Me.cmnuKeineSelektierenOrdner})
        Me.cmsDWG.Name = "cmsDWG"
        Me.cmsDWG.Size = New System.Drawing.Size(259, 114)
        '
        'cmsDWGAuswahl
        '
        Me.cmsDWGAuswahl.Name = "cmsDWGAuswahl"
        Me.cmsDWGAuswahl.Size = New System.Drawing.Size(258, 22)
        Me.cmsDWGAuswahl.Text = "Zielordner für alle gleich (Auswahl)"
        '
        'cmnuAlle
        '
        Me.cmnuAlle.Name = "cmnuAlle"
        Me.cmnuAlle.Size = New System.Drawing.Size(258, 22)
        Me.cmnuAlle.Text = "Alle selektieren (Übernahme)"
        '
        'cmnuKeine
        '
        Me.cmnuKeine.Name = "cmnuKeine"
        Me.cmnuKeine.Size = New System.Drawing.Size(258, 22)
        Me.cmnuKeine.Text = "Keine selektieren (Übernahme)"
        '
        'cmnuAlleOrdner
        '
        Me.cmnuAlleOrdner.Name = "cmnuAlleOrdner"
        Me.cmnuAlleOrdner.Size = New System.Drawing.Size(258, 22)
        Me.cmnuAlleOrdner.Text = "Alle Selektieren (Zielordner)"
        '
        'cmnuKeineSelektierenOrdner
        '
        Me.cmnuKeineSelektierenOrdner.Name = "cmnuKeineSelektierenOrdner"
        Me.cmnuKeineSelektierenOrdner.Size = New System.Drawing.Size(258, 22)
        Me.cmnuKeineSelektierenOrdner.Text = "Keine Selektieren (Zielordner)"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.Panel1.Location = New System.Drawing.Point(13, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1172, 4)
        Me.Panel1.TabIndex = 134
        '
        'cmdFileAuswahl
        '
        Me.cmdFileAuswahl.Location = New System.Drawing.Point(13, 9)
        Me.cmdFileAuswahl.Name = "cmdFileAuswahl"
        Me.cmdFileAuswahl.Size = New System.Drawing.Size(88, 23)
        Me.cmdFileAuswahl.TabIndex = 135
        Me.cmdFileAuswahl.Text = "Exportauswahl"
        Me.cmdFileAuswahl.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdClose)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdSave)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdImportRKV)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkCopyFiles)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkFilename)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(13, 347)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1171, 32)
        Me.FlowLayoutPanel1.TabIndex = 136
        '
        'chkCopyFiles
        '
        Me.chkCopyFiles.AutoSize = True
        Me.chkCopyFiles.Checked = True
        Me.chkCopyFiles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCopyFiles.Location = New System.Drawing.Point(645, 7)
        Me.chkCopyFiles.Margin = New System.Windows.Forms.Padding(3, 7, 3, 3)
        Me.chkCopyFiles.Name = "chkCopyFiles"
        Me.chkCopyFiles.Size = New System.Drawing.Size(218, 17)
        Me.chkCopyFiles.TabIndex = 140
        Me.chkCopyFiles.Text = "dwf und dwg Files in die Ordner kopieren"
        Me.chkCopyFiles.UseVisualStyleBackColor = True
        '
        'chkFilename
        '
        Me.chkFilename.AutoSize = True
        Me.chkFilename.Checked = True
        Me.chkFilename.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFilename.Location = New System.Drawing.Point(246, 7)
        Me.chkFilename.Margin = New System.Windows.Forms.Padding(3, 7, 3, 3)
        Me.chkFilename.Name = "chkFilename"
        Me.chkFilename.Size = New System.Drawing.Size(393, 17)
        Me.chkFilename.TabIndex = 141
        Me.chkFilename.Text = "Beim Import NUR den DWG-Namen kontrollieren (NICHT den gesamten Pfad)"
        Me.chkFilename.UseVisualStyleBackColor = True
        '
        'cmdCloudLoad
        '
        Me.cmdCloudLoad.Location = New System.Drawing.Point(108, 9)
        Me.cmdCloudLoad.Name = "cmdCloudLoad"
        Me.cmdCloudLoad.Size = New System.Drawing.Size(95, 23)
        Me.cmdCloudLoad.TabIndex = 137
        Me.cmdCloudLoad.Text = "Aus Cloud laden"
        Me.cmdCloudLoad.UseVisualStyleBackColor = True
        '
        'FRKVImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(1192, 391)
        Me.Controls.Add(Me.cmdCloudLoad)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.cmdFileAuswahl)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRKVImport"
        Me.Text = "RKV-Import"
        Me.TabControl1.ResumeLayout(False)
        Me.tpDWF.ResumeLayout(False)
        CType(Me.dgdwf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cms.ResumeLayout(False)
        Me.tpDWG.ResumeLayout(False)
        CType(Me.dgdwg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsDWG.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpDWF As System.Windows.Forms.TabPage
    Friend WithEvents tpDWG As System.Windows.Forms.TabPage
    Friend WithEvents cmdImportRKV As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdFileAuswahl As System.Windows.Forms.Button
    Friend WithEvents dgdwf As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents dgdwg As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents cms As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsAlleGleich As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDWG As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsDWGAuswahl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAlle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuKeine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAlleOrdner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuKeineSelektierenOrdner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkCopyFiles As System.Windows.Forms.CheckBox
    Friend WithEvents cmnuChkSelektierte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdCloudLoad As System.Windows.Forms.Button
    Friend WithEvents chkFilename As System.Windows.Forms.CheckBox
End Class
