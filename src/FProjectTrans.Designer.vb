<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FProjectTrans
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FProjectTrans))
        Me.dgData = New TORTERIO.TORTERIO_DataGridView()
        Me.cmdPreview = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdCopyClip = New System.Windows.Forms.Button()
        Me.timClipboard = New System.Windows.Forms.Timer(Me.components)
        Me.cmbPreviewSec = New System.Windows.Forms.ComboBox()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkFLMan = New System.Windows.Forms.CheckBox()
        Me.chkKOSTMan = New System.Windows.Forms.CheckBox()
        Me.chkReinMan = New System.Windows.Forms.CheckBox()
        Me.chkDBMan = New System.Windows.Forms.CheckBox()
        Me.chkGBMan = New System.Windows.Forms.CheckBox()
        Me.chkDeleteDest = New System.Windows.Forms.CheckBox()
        Me.chkDeleteSrc = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgData
        '
        Me.dgData.AllowUserToAddRows = False
        Me.dgData.AllowUserToDeleteRows = False
        Me.dgData.AllowUserToOrderColumns = True
        Me.dgData.AllowUserToResizeRows = False
        Me.dgData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgData.Location = New System.Drawing.Point(12, 432)
        Me.dgData.Name = "dgData"
        Me.dgData.RowHeadersWidth = 20
        Me.dgData.RowTemplate.Height = 18
        Me.dgData.Size = New System.Drawing.Size(778, 200)
        Me.dgData.TabIndex = 0
        '
        'cmdPreview
        '
        Me.cmdPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPreview.Location = New System.Drawing.Point(635, 109)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(75, 23)
        Me.cmdPreview.TabIndex = 3
        Me.cmdPreview.Text = "Vorschau"
        Me.cmdPreview.UseVisualStyleBackColor = True
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClear.Location = New System.Drawing.Point(715, 109)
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
        Me.cmdCopyClip.Location = New System.Drawing.Point(669, 28)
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
        Me.cmbPreviewSec.Items.AddRange(New Object() {"T_ITEMS_AREA", "T_ITEMS_LINE", "T_ITEMS_POINT"})
        Me.cmbPreviewSec.Location = New System.Drawing.Point(483, 111)
        Me.cmbPreviewSec.Name = "cmbPreviewSec"
        Me.cmbPreviewSec.Size = New System.Drawing.Size(146, 21)
        Me.cmbPreviewSec.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cmbPreviewSec, "Tabelle für die Vorschau.")
        '
        'lblAnzahl
        '
        Me.lblAnzahl.AutoSize = True
        Me.lblAnzahl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnzahl.Location = New System.Drawing.Point(684, 216)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(45, 13)
        Me.lblAnzahl.TabIndex = 8
        Me.lblAnzahl.Text = "Anzahl"
        '
        'chkFLMan
        '
        Me.chkFLMan.AutoSize = True
        Me.chkFLMan.Location = New System.Drawing.Point(12, 52)
        Me.chkFLMan.Name = "chkFLMan"
        Me.chkFLMan.Size = New System.Drawing.Size(125, 17)
        Me.chkFLMan.TabIndex = 9
        Me.chkFLMan.Text = "Flächenmanagement"
        Me.chkFLMan.UseVisualStyleBackColor = True
        '
        'chkKOSTMan
        '
        Me.chkKOSTMan.AutoSize = True
        Me.chkKOSTMan.Location = New System.Drawing.Point(12, 75)
        Me.chkKOSTMan.Name = "chkKOSTMan"
        Me.chkKOSTMan.Size = New System.Drawing.Size(150, 17)
        Me.chkKOSTMan.TabIndex = 10
        Me.chkKOSTMan.Text = "Kostenstellenmanagement"
        Me.chkKOSTMan.UseVisualStyleBackColor = True
        '
        'chkReinMan
        '
        Me.chkReinMan.AutoSize = True
        Me.chkReinMan.Location = New System.Drawing.Point(12, 98)
        Me.chkReinMan.Name = "chkReinMan"
        Me.chkReinMan.Size = New System.Drawing.Size(140, 17)
        Me.chkReinMan.TabIndex = 11
        Me.chkReinMan.Text = "Reinigungsmanagement"
        Me.chkReinMan.UseVisualStyleBackColor = True
        '
        'chkDBMan
        '
        Me.chkDBMan.AutoSize = True
        Me.chkDBMan.Location = New System.Drawing.Point(12, 121)
        Me.chkDBMan.Name = "chkDBMan"
        Me.chkDBMan.Size = New System.Drawing.Size(97, 17)
        Me.chkDBMan.TabIndex = 12
        Me.chkDBMan.Text = "Detailbelegung"
        Me.chkDBMan.UseVisualStyleBackColor = True
        '
        'chkGBMan
        '
        Me.chkGBMan.AutoSize = True
        Me.chkGBMan.Location = New System.Drawing.Point(12, 144)
        Me.chkGBMan.Name = "chkGBMan"
        Me.chkGBMan.Size = New System.Drawing.Size(93, 17)
        Me.chkGBMan.TabIndex = 13
        Me.chkGBMan.Text = "Grobbelegung"
        Me.chkGBMan.UseVisualStyleBackColor = True
        '
        'chkDeleteDest
        '
        Me.chkDeleteDest.AutoSize = True
        Me.chkDeleteDest.Location = New System.Drawing.Point(293, 102)
        Me.chkDeleteDest.Name = "chkDeleteDest"
        Me.chkDeleteDest.Size = New System.Drawing.Size(116, 17)
        Me.chkDeleteDest.TabIndex = 14
        Me.chkDeleteDest.Text = "Ziel vorher löschen"
        Me.chkDeleteDest.UseVisualStyleBackColor = True
        '
        'chkDeleteSrc
        '
        Me.chkDeleteSrc.AutoSize = True
        Me.chkDeleteSrc.Location = New System.Drawing.Point(293, 126)
        Me.chkDeleteSrc.Name = "chkDeleteSrc"
        Me.chkDeleteSrc.Size = New System.Drawing.Size(96, 17)
        Me.chkDeleteSrc.TabIndex = 15
        Me.chkDeleteSrc.Text = "Quelle löschen"
        Me.chkDeleteSrc.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(293, 50)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 16
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(293, 76)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(182, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Lieg-Obj ID  -  Quelle"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(182, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Lieg-Obj ID  -  Ziel"
        '
        'FProjectTrans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 644)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.chkDeleteSrc)
        Me.Controls.Add(Me.chkDeleteDest)
        Me.Controls.Add(Me.chkGBMan)
        Me.Controls.Add(Me.chkDBMan)
        Me.Controls.Add(Me.chkReinMan)
        Me.Controls.Add(Me.chkKOSTMan)
        Me.Controls.Add(Me.chkFLMan)
        Me.Controls.Add(Me.cmbPreviewSec)
        Me.Controls.Add(Me.cmdCopyClip)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.dgData)
        Me.Controls.Add(Me.lblAnzahl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FProjectTrans"
        Me.Text = "RKV Datenbankbereinigung"
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgData As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdCopyClip As System.Windows.Forms.Button
    Friend WithEvents timClipboard As System.Windows.Forms.Timer
    Friend WithEvents cmbPreviewSec As ComboBox
    Friend WithEvents lblAnzahl As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkFLMan As CheckBox
    Friend WithEvents chkKOSTMan As CheckBox
    Friend WithEvents chkReinMan As CheckBox
    Friend WithEvents chkDBMan As CheckBox
    Friend WithEvents chkGBMan As CheckBox
    Friend WithEvents chkDeleteDest As System.Windows.Forms.CheckBox
    Friend WithEvents chkDeleteSrc As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
