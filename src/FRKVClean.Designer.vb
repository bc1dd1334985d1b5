<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRKVClean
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRKVClean))
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.chkArea = New System.Windows.Forms.CheckBox()
        Me.chkLine = New System.Windows.Forms.CheckBox()
        Me.chkPoint = New System.Windows.Forms.CheckBox()
        Me.txtDWG_NAME = New System.Windows.Forms.TextBox()
        Me.cmdPreview = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdCopyClip = New System.Windows.Forms.Button()
        Me.timClipboard = New System.Windows.Forms.Timer()
        Me.cmbPreviewSec = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip()
        Me.chkDrawingRef = New System.Windows.Forms.CheckBox()
        Me.cb_ShowOnlyCurrentData = New System.Windows.Forms.CheckBox()
        Me.dgData = New TORTERIO.ADGV.AdvancedDataGridView()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkArea
        '
        Me.chkArea.AutoSize = True
        Me.chkArea.Location = New System.Drawing.Point(12, 56)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.Size = New System.Drawing.Size(107, 17)
        Me.chkArea.TabIndex = 1
        Me.chkArea.Text = "T_ITEMS_AREA"
        Me.chkArea.UseVisualStyleBackColor = True
        '
        'chkLine
        '
        Me.chkLine.AutoSize = True
        Me.chkLine.Location = New System.Drawing.Point(12, 79)
        Me.chkLine.Name = "chkLine"
        Me.chkLine.Size = New System.Drawing.Size(102, 17)
        Me.chkLine.TabIndex = 1
        Me.chkLine.Text = "T_ITEMS_LINE"
        Me.chkLine.UseVisualStyleBackColor = True
        '
        'chkPoint
        '
        Me.chkPoint.AutoSize = True
        Me.chkPoint.Location = New System.Drawing.Point(217, 57)
        Me.chkPoint.Name = "chkPoint"
        Me.chkPoint.Size = New System.Drawing.Size(111, 17)
        Me.chkPoint.TabIndex = 1
        Me.chkPoint.Text = "T_ITEMS_POINT"
        Me.chkPoint.UseVisualStyleBackColor = True
        '
        'txtDWG_NAME
        '
        Me.txtDWG_NAME.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDWG_NAME.Location = New System.Drawing.Point(12, 30)
        Me.txtDWG_NAME.Name = "txtDWG_NAME"
        Me.txtDWG_NAME.Size = New System.Drawing.Size(619, 20)
        Me.txtDWG_NAME.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtDWG_NAME, "Name der zu löschenden DWG. Vergleich mit ""*"" möglich.")
        '
        'cmdPreview
        '
        Me.cmdPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPreview.Location = New System.Drawing.Point(556, 110)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(75, 23)
        Me.cmdPreview.TabIndex = 3
        Me.cmdPreview.Text = "Vorschau"
        Me.cmdPreview.UseVisualStyleBackColor = True
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClear.Location = New System.Drawing.Point(636, 110)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(75, 23)
        Me.cmdClear.TabIndex = 3
        Me.cmdClear.Text = "Bereinigen"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'cmdCopyClip
        '
        Me.cmdCopyClip.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCopyClip.Image = CType(resources.GetObject("cmdCopyClip.Image"), System.Drawing.Image)
        Me.cmdCopyClip.Location = New System.Drawing.Point(637, 29)
        Me.cmdCopyClip.Name = "cmdCopyClip"
        Me.cmdCopyClip.Size = New System.Drawing.Size(29, 23)
        Me.cmdCopyClip.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmdCopyClip, "Von Zwischenablage kopieren.")
        Me.cmdCopyClip.UseVisualStyleBackColor = True
        '
        'timClipboard
        '
        Me.timClipboard.Enabled = True
        Me.timClipboard.Interval = 700
        '
        'cmbPreviewSec
        '
        Me.cmbPreviewSec.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbPreviewSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPreviewSec.FormattingEnabled = True
        Me.cmbPreviewSec.Items.AddRange(New Object() {"T_ITEMS_AREA", "T_ITEMS_LINE", "T_ITEMS_POINT", "RKV.T_ITEMS_DRAWING_REF"})
        Me.cmbPreviewSec.Location = New System.Drawing.Point(406, 111)
        Me.cmbPreviewSec.Name = "cmbPreviewSec"
        Me.cmbPreviewSec.Size = New System.Drawing.Size(144, 21)
        Me.cmbPreviewSec.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cmbPreviewSec, "Tabelle für die Vorschau.")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "DWG Name"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(406, 57)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(225, 21)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Ersetze __ durch \"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'lblAnzahl
        '
        Me.lblAnzahl.AutoSize = True
        Me.lblAnzahl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnzahl.Location = New System.Drawing.Point(9, 115)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(45, 13)
        Me.lblAnzahl.TabIndex = 8
        Me.lblAnzahl.Text = "Anzahl"
        '
        'chkDrawingRef
        '
        Me.chkDrawingRef.AutoSize = True
        Me.chkDrawingRef.Location = New System.Drawing.Point(217, 79)
        Me.chkDrawingRef.Name = "chkDrawingRef"
        Me.chkDrawingRef.Size = New System.Drawing.Size(161, 17)
        Me.chkDrawingRef.TabIndex = 9
        Me.chkDrawingRef.Text = " T_ITEMS_DRAWING_REF"
        Me.chkDrawingRef.UseVisualStyleBackColor = True
        '
        'cb_ShowOnlyCurrentData
        '
        Me.cb_ShowOnlyCurrentData.AutoSize = True
        Me.cb_ShowOnlyCurrentData.Checked = True
        Me.cb_ShowOnlyCurrentData.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cb_ShowOnlyCurrentData.Location = New System.Drawing.Point(217, 113)
        Me.cb_ShowOnlyCurrentData.Name = "cb_ShowOnlyCurrentData"
        Me.cb_ShowOnlyCurrentData.Size = New System.Drawing.Size(171, 17)
        Me.cb_ShowOnlyCurrentData.TabIndex = 10
        Me.cb_ShowOnlyCurrentData.Text = "Nur aktuelle Einträge anzeigen"
        Me.cb_ShowOnlyCurrentData.UseVisualStyleBackColor = True
        '
        'dgData
        '
        Me.dgData.AllowUserToAddRows = False
        Me.dgData.AllowUserToDeleteRows = False
        DataGridViewCellStyle25.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.dgData.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle25
        Me.dgData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgData.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgData.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle26
        Me.dgData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgData.DefaultCellBehavior = TORTERIO.ADGV.ADGVColumnHeaderCellBehavior.KeepVisualStyles
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgData.DefaultCellStyle = DataGridViewCellStyle27
        Me.dgData.DefaultDateTimeGrouping = TORTERIO.ADGV.ADGVFilterMenuDateTimeGrouping.YMD
        Me.dgData.EnableHeadersVisualStyles = False
        Me.dgData.Location = New System.Drawing.Point(12, 139)
        Me.dgData.MultiSelect = False
        Me.dgData.Name = "dgData"
        Me.dgData.ReadOnly = True
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgData.RowHeadersDefaultCellStyle = DataGridViewCellStyle28
        Me.dgData.RowHeadersWidth = 25
        Me.dgData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgData.Size = New System.Drawing.Size(699, 260)
        Me.dgData.TabIndex = 11
        '
        'FRKVClean
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(723, 411)
        Me.Controls.Add(Me.dgData)
        Me.Controls.Add(Me.cb_ShowOnlyCurrentData)
        Me.Controls.Add(Me.chkDrawingRef)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbPreviewSec)
        Me.Controls.Add(Me.cmdCopyClip)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.txtDWG_NAME)
        Me.Controls.Add(Me.chkPoint)
        Me.Controls.Add(Me.chkLine)
        Me.Controls.Add(Me.chkArea)
        Me.Controls.Add(Me.lblAnzahl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRKVClean"
        Me.Text = "RKV Datenbankbereinigung"
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkArea As System.Windows.Forms.CheckBox
    Friend WithEvents chkLine As System.Windows.Forms.CheckBox
    Friend WithEvents chkPoint As System.Windows.Forms.CheckBox
    Friend WithEvents txtDWG_NAME As System.Windows.Forms.TextBox
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdCopyClip As System.Windows.Forms.Button
    Friend WithEvents timClipboard As System.Windows.Forms.Timer
    Friend WithEvents cmbPreviewSec As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As Button
    Friend WithEvents lblAnzahl As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkDrawingRef As CheckBox
    Friend WithEvents cb_ShowOnlyCurrentData As CheckBox
    Friend WithEvents dgData As TORTERIO.ADGV.AdvancedDataGridView
End Class
