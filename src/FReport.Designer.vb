<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FReport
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
        Me.repMain = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.SuspendLayout()
        '
        'repMain
        '
        Me.repMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.repMain.Location = New System.Drawing.Point(0, 0)
        Me.repMain.Name = "repMain"
        Me.repMain.Size = New System.Drawing.Size(784, 561)
        Me.repMain.TabIndex = 0
        '
        'FReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.repMain)
        Me.Name = "FReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bericht"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents repMain As Microsoft.Reporting.WinForms.ReportViewer
End Class
