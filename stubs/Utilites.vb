' Stand-in for the platform's utilities and shared controls (TORTERIO, TORTERIO.Utilites and
' friends): machine and user facts, the clipboard, the log, the themed grids, the filter box, the
' progress window, the theme colours, the grid service and the platform's enumerations.
Namespace TORTERIO

    ''' <summary>Logs to standard error; ShowError also shows the message.</summary>
    Public Module LogHandler
        Public Sub LogError(source As Type, message As String, ex As Exception)
            Console.Error.WriteLine(Now.ToString("s") & " " & source.Name & ": " & message & If(ex Is Nothing, "", " - " & ex.ToString))
        End Sub

        Public Sub ShowError(source As Type, message As String, ex As Exception)
            LogError(source, message, ex)
            MsgBox(message, MsgBoxStyle.Critical, source.Name)
        End Sub
    End Module

    Public Class TORTERIO_DataGridView
        Inherits DataGridView
    End Class

    ''' <summary>A text box that filters the rows of the grid it is given.</summary>
    Public Class DataGridFilterBox
        Inherits TextBox

        Public Property DataGridView As DataGridView

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Dim tbl As DataTable = TryCast(DataGridView?.DataSource, DataTable)
            If tbl Is Nothing Then Exit Sub
            Dim text As String = Me.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            tbl.DefaultView.RowFilter = If(text = "", "", String.Join(" OR ", tbl.Columns.Cast(Of DataColumn).Select(Function(c) "Convert([" & c.ColumnName & "], 'System.String') LIKE '*" & text & "*'")))
        End Sub
    End Class

    ''' <summary>A small window that says work is going on.</summary>
    Public Class FProgress
        Inherits Form

        Private ReadOnly m_Label As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            StartPosition = FormStartPosition.CenterScreen
            Size = New Size(300, 80)
            Controls.Add(m_Label)
        End Sub

        Public Property Caption As String
            Get
                Return m_Label.Text
            End Get
            Set(value As String)
                m_Label.Text = value
            End Set
        End Property
    End Class

End Namespace

Namespace TORTERIO.Utilites
    Public Class Info
        ''' <summary>The signed-in Windows account, DOMAIN\user.</summary>
        Public Shared ReadOnly Property UserName As String
            Get
                Return Environment.UserDomainName & "\" & Environment.UserName
            End Get
        End Property

        Public Shared ReadOnly Property TempFolder As String
            Get
                Return IO.Path.GetTempPath()
            End Get
        End Property
    End Class

    Public Class Clipboard
        Public Shared Function ContainsText() As Boolean
            Return System.Windows.Forms.Clipboard.ContainsText()
        End Function

        Public Shared Function GetText() As String
            Return System.Windows.Forms.Clipboard.GetText()
        End Function

        Public Shared Sub SetText(text As String)
            System.Windows.Forms.Clipboard.SetText(text)
        End Sub
    End Class
End Namespace

Namespace TORTERIO.TORTERIO_Theming
    Public Class Theming
        Public Shared Property CurrentTheme As New Theme
    End Class

    Public Class Theme
        Public Property AccentColor As Color = Color.FromArgb(0, 94, 151)
    End Class
End Namespace

Namespace TORTERIO.ADGV
    Public Enum ADGVColumnHeaderCellBehavior
        DisabledHidden
        SortingFiltering
        Sorting
        Filtering
        KeepVisualStyles
    End Enum

    Public Enum ADGVFilterMenuDateTimeGrouping
        YMD
        YMDH
        YMDHM
        YMDHMS
    End Enum

    Public Class AdvancedDataGridView
        Inherits DataGridView

        Public Property DefaultCellBehavior As ADGVColumnHeaderCellBehavior
        Public Property DefaultDateTimeGrouping As ADGVFilterMenuDateTimeGrouping
    End Class
End Namespace

Namespace TORTERIO.RKVView.CommonUIControls.Tools
    Public Class DataGridViewServiceProvider
        ''' <summary>Makes the grid one that Fill serves: the user adds and deletes no rows.</summary>
        Public Shared Sub Register(dg As DataGridView)
            dg.AllowUserToAddRows = False
            dg.AllowUserToDeleteRows = False
        End Sub

        ''' <summary>Shows the rows of a DataTable or DataView in the grid.</summary>
        Public Shared Sub Fill(dg As DataGridView, source As Object)
            dg.DataSource = source
        End Sub
    End Class
End Namespace

Namespace TORTERIO.Interfaces
    Public Class Enumeratoren
        Public Enum VerantwortlichkeitsTypen
            Verwalter = 1
            Techniker = 2
            Hausbetreuer = 3
        End Enum
    End Class
End Namespace
