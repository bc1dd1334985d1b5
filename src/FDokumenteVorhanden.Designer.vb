<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDokumenteVorhanden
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FDokumenteVorhanden))
        Me.dgStammdaten = New TORTERIO.TORTERIO_DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuAlle = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuKeine = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdReload = New System.Windows.Forms.Button()
        Me.radJa = New System.Windows.Forms.RadioButton()
        Me.radNein = New System.Windows.Forms.RadioButton()
        Me.lbanzahl = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdKopyToOld = New System.Windows.Forms.Button()
        Me.cmdCopy = New System.Windows.Forms.Button()
        Me.cmnAlleMarkieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        CType(Me.dgStammdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgStammdaten
        '
        Me.dgStammdaten.AllowUserToAddRows = False
        Me.dgStammdaten.AllowUserToDeleteRows = False
        Me.dgStammdaten.AllowUserToResizeRows = False
        Me.dgStammdaten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgStammdaten.BackgroundColor = System.Drawing.Color.White
        Me.dgStammdaten.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgStammdaten.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgStammdaten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgStammdaten.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgStammdaten.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgStammdaten.EnableHeadersVisualStyles = False
        Me.dgStammdaten.Location = New System.Drawing.Point(4, 32)
        Me.dgStammdaten.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgStammdaten.Name = "dgStammdaten"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgStammdaten.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgStammdaten.RowHeadersWidth = 25
        Me.dgStammdaten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgStammdaten.ShowEditingIcon = False
        Me.dgStammdaten.Size = New System.Drawing.Size(935, 421)
        Me.dgStammdaten.TabIndex = 165
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuAlle, Me.cmnuKeine, Me.ToolStripSeparator1, Me.cmnAlleMarkieren})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(184, 76)
        '
        'cmnuAlle
        '
        Me.cmnuAlle.Name = "cmnuAlle"
        Me.cmnuAlle.Size = New System.Drawing.Size(183, 22)
        Me.cmnuAlle.Text = "alle Auswählen"
        '
        'cmnuKeine
        '
        Me.cmnuKeine.Name = "cmnuKeine"
        Me.cmnuKeine.Size = New System.Drawing.Size(183, 22)
        Me.cmnuKeine.Text = "keine Auswählen"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(658, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(466, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(81, 23)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        Me.cmdSave.Visible = False
        '
        'cmdReload
        '
        Me.cmdReload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReload.Image = CType(resources.GetObject("cmdReload.Image"), System.Drawing.Image)
        Me.cmdReload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdReload.Location = New System.Drawing.Point(553, 3)
        Me.cmdReload.Name = "cmdReload"
        Me.cmdReload.Size = New System.Drawing.Size(99, 23)
        Me.cmdReload.TabIndex = 0
        Me.cmdReload.Text = "Aktualisieren"
        Me.cmdReload.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdReload.UseVisualStyleBackColor = True
        '
        'radJa
        '
        Me.radJa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radJa.AutoSize = True
        Me.radJa.Location = New System.Drawing.Point(841, 12)
        Me.radJa.Name = "radJa"
        Me.radJa.Size = New System.Drawing.Size(36, 17)
        Me.radJa.TabIndex = 167
        Me.radJa.Text = "Ja"
        Me.radJa.UseVisualStyleBackColor = True
        '
        'radNein
        '
        Me.radNein.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radNein.AutoSize = True
        Me.radNein.Checked = True
        Me.radNein.Location = New System.Drawing.Point(892, 12)
        Me.radNein.Name = "radNein"
        Me.radNein.Size = New System.Drawing.Size(47, 17)
        Me.radNein.TabIndex = 168
        Me.radNein.TabStop = True
        Me.radNein.Text = "Nein"
        Me.radNein.UseVisualStyleBackColor = True
        '
        'lbanzahl
        '
        Me.lbanzahl.AutoSize = True
        Me.lbanzahl.Location = New System.Drawing.Point(12, 9)
        Me.lbanzahl.Name = "lbanzahl"
        Me.lbanzahl.Size = New System.Drawing.Size(47, 13)
        Me.lbanzahl.TabIndex = 169
        Me.lbanzahl.Text = "lbAnzahl"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdClose)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdReload)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdSave)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdKopyToOld)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdCopy)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(206, 456)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(736, 29)
        Me.FlowLayoutPanel1.TabIndex = 170
        '
        'cmdKopyToOld
        '
        Me.cmdKopyToOld.Image = CType(resources.GetObject("cmdKopyToOld.Image"), System.Drawing.Image)
        Me.cmdKopyToOld.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdKopyToOld.Location = New System.Drawing.Point(225, 3)
        Me.cmdKopyToOld.Name = "cmdKopyToOld"
        Me.cmdKopyToOld.Size = New System.Drawing.Size(235, 23)
        Me.cmdKopyToOld.TabIndex = 3
        Me.cmdKopyToOld.Text = "in die Dokumente Old Tabelle verschieben"
        Me.cmdKopyToOld.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdKopyToOld.UseVisualStyleBackColor = True
        '
        'cmdCopy
        '
        Me.cmdCopy.Image = CType(resources.GetObject("cmdCopy.Image"), System.Drawing.Image)
        Me.cmdCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCopy.Location = New System.Drawing.Point(35, 3)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(184, 23)
        Me.cmdCopy.TabIndex = 4
        Me.cmdCopy.Text = "in die Zwischenablage kopieren"
        Me.cmdCopy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCopy.UseVisualStyleBackColor = True
        '
        'cmnAlleMarkieren
        '
        Me.cmnAlleMarkieren.Name = "cmnAlleMarkieren"
        Me.cmnAlleMarkieren.Size = New System.Drawing.Size(183, 22)
        Me.cmnAlleMarkieren.Text = "alle Zeilen markieren"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(180, 6)
        '
        'FDokumenteVorhanden
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(954, 497)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.lbanzahl)
        Me.Controls.Add(Me.radNein)
        Me.Controls.Add(Me.radJa)
        Me.Controls.Add(Me.dgStammdaten)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FDokumenteVorhanden"
        Me.Text = "Dokumenten Überprüfung"
        CType(Me.dgStammdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgStammdaten As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents cmdReload As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents radJa As System.Windows.Forms.RadioButton
    Friend WithEvents radNein As System.Windows.Forms.RadioButton
    Friend WithEvents lbanzahl As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdKopyToOld As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuAlle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuKeine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdCopy As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnAlleMarkieren As System.Windows.Forms.ToolStripMenuItem
End Class
