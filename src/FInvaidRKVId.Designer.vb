<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FInvaidRKVId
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgStammdaten = New TORTERIO.TORTERIO_DataGridView()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.lbAnzahl = New System.Windows.Forms.Label()
        CType(Me.dgStammdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgStammdaten
        '
        Me.dgStammdaten.AllowUserToAddRows = False
        Me.dgStammdaten.AllowUserToDeleteRows = False
        Me.dgStammdaten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgStammdaten.BackgroundColor = System.Drawing.Color.White
        Me.dgStammdaten.Location = New System.Drawing.Point(12, 12)
        Me.dgStammdaten.Name = "dgStammdaten"
        Me.dgStammdaten.ReadOnly = True
        Me.dgStammdaten.Size = New System.Drawing.Size(593, 270)
        Me.dgStammdaten.TabIndex = 0
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(505, 293)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(100, 25)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Schließen"
        '
        'lbAnzahl
        '
        Me.lbAnzahl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAnzahl.AutoSize = True
        Me.lbAnzahl.Location = New System.Drawing.Point(12, 299)
        Me.lbAnzahl.Name = "lbAnzahl"
        Me.lbAnzahl.TabIndex = 2
        '
        'FInvaidRKVId
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(617, 328)
        Me.Controls.Add(Me.lbAnzahl)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.dgStammdaten)
        Me.Name = "FInvaidRKVId"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ungültige RKV IDs"
        CType(Me.dgStammdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgStammdaten As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lbAnzahl As System.Windows.Forms.Label
End Class
