<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FAuswertungLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FAuswertungLogin))
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.dtpVon = New System.Windows.Forms.DateTimePicker()
        Me.dtpBis = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btn_Excel_Auswertung = New System.Windows.Forms.Button()
        Me.chkRKVVIEWLogin = New System.Windows.Forms.CheckBox()
        Me.chkTicketLogin = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkShowIxUser = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkShowRechte = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(259, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 25)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdStart.Image = CType(resources.GetObject("cmdStart.Image"), System.Drawing.Image)
        Me.cmdStart.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStart.Location = New System.Drawing.Point(125, 3)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(128, 25)
        Me.cmdStart.TabIndex = 1
        Me.cmdStart.Text = "Auswertung starten"
        Me.cmdStart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'dtpVon
        '
        Me.dtpVon.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpVon.Location = New System.Drawing.Point(127, 3)
        Me.dtpVon.Name = "dtpVon"
        Me.dtpVon.Size = New System.Drawing.Size(92, 20)
        Me.dtpVon.TabIndex = 2
        '
        'dtpBis
        '
        Me.dtpBis.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBis.Location = New System.Drawing.Point(127, 33)
        Me.dtpBis.Name = "dtpBis"
        Me.dtpBis.Size = New System.Drawing.Size(92, 20)
        Me.dtpBis.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "von Datum"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 37)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "bis Datum"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 117.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpBis, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpVon, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.chkRKVVIEWLogin, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkTicketLogin, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.chkShowIxUser, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.chkShowRechte, 0, 7)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(467, 247)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'FlowLayoutPanel1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 2)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdClose)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdStart)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn_Excel_Auswertung)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(127, 213)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(337, 31)
        Me.FlowLayoutPanel1.TabIndex = 8
        '
        'btn_Excel_Auswertung
        '
        Me.btn_Excel_Auswertung.Location = New System.Drawing.Point(3, 3)
        Me.btn_Excel_Auswertung.Name = "btn_Excel_Auswertung"
        Me.btn_Excel_Auswertung.Size = New System.Drawing.Size(116, 23)
        Me.btn_Excel_Auswertung.TabIndex = 2
        Me.btn_Excel_Auswertung.Text = "EXCEL-Auswertung"
        Me.btn_Excel_Auswertung.UseVisualStyleBackColor = True
        '
        'chkRKVVIEWLogin
        '
        Me.chkRKVVIEWLogin.AutoSize = True
        Me.chkRKVVIEWLogin.Checked = True
        Me.chkRKVVIEWLogin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRKVVIEWLogin.Location = New System.Drawing.Point(3, 85)
        Me.chkRKVVIEWLogin.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.chkRKVVIEWLogin.Name = "chkRKVVIEWLogin"
        Me.chkRKVVIEWLogin.Size = New System.Drawing.Size(100, 17)
        Me.chkRKVVIEWLogin.TabIndex = 7
        Me.chkRKVVIEWLogin.Text = "RKVView Login"
        Me.chkRKVVIEWLogin.UseVisualStyleBackColor = True
        '
        'chkTicketLogin
        '
        Me.chkTicketLogin.AutoSize = True
        Me.chkTicketLogin.Location = New System.Drawing.Point(3, 115)
        Me.chkTicketLogin.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.chkTicketLogin.Name = "chkTicketLogin"
        Me.chkTicketLogin.Size = New System.Drawing.Size(85, 17)
        Me.chkTicketLogin.TabIndex = 6
        Me.chkTicketLogin.Text = "Ticket Login"
        Me.chkTicketLogin.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label3, 2)
        Me.Label3.Location = New System.Drawing.Point(127, 115)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(295, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "bei Auswahl beider Loginfilter, werden diese ODER verknüpft"
        '
        'chkShowIxUser
        '
        Me.chkShowIxUser.AutoSize = True
        Me.chkShowIxUser.Checked = True
        Me.chkShowIxUser.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkShowIxUser, 2)
        Me.chkShowIxUser.Location = New System.Drawing.Point(3, 163)
        Me.chkShowIxUser.Name = "chkShowIxUser"
        Me.chkShowIxUser.Size = New System.Drawing.Size(179, 17)
        Me.chkShowIxUser.TabIndex = 10
        Me.chkShowIxUser.Text = "Show Benutzer aus der IXUSER"
        Me.chkShowIxUser.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel4, 3)
        Me.Panel4.Location = New System.Drawing.Point(3, 67)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(3, 7, 3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Panel4.Size = New System.Drawing.Size(461, 3)
        Me.Panel4.TabIndex = 142
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 3)
        Me.Panel1.Location = New System.Drawing.Point(3, 147)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 7, 3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Panel1.Size = New System.Drawing.Size(461, 3)
        Me.Panel1.TabIndex = 143
        '
        'chkShowRechte
        '
        Me.chkShowRechte.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkShowRechte, 3)
        Me.chkShowRechte.Location = New System.Drawing.Point(3, 188)
        Me.chkShowRechte.Name = "chkShowRechte"
        Me.chkShowRechte.Size = New System.Drawing.Size(285, 17)
        Me.chkShowRechte.TabIndex = 144
        Me.chkShowRechte.Text = "Show wieviele User Schreibechte auf ein Modul haben"
        Me.chkShowRechte.UseVisualStyleBackColor = True
        '
        'FAuswertungLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(467, 247)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "FAuswertungLogin"
        Me.Text = "FAuswertungLogin"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents dtpVon As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpBis As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkRKVVIEWLogin As System.Windows.Forms.CheckBox
    Friend WithEvents chkTicketLogin As System.Windows.Forms.CheckBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkShowIxUser As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkShowRechte As System.Windows.Forms.CheckBox
    Friend WithEvents btn_Excel_Auswertung As System.Windows.Forms.Button
End Class
