' Stand-in for Microsoft Excel, the host program that the reports drive through late binding
' (CreateObject("Excel.Application")): only the members they call. It keeps the cells it is given
' and writes each sheet that gets values as tab-separated text into the temp folder, naming the
' file on the console, so that the report can be read.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace ExcelStandIn

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Private Shared s_BookCount As Integer

        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Friend Property ActiveWorkbook As Workbook

        ''' <summary>The sheets of the active workbook.</summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return ActiveWorkbook.Worksheets
            End Get
        End Property

        Friend Shared Function NextBookName() As String
            s_BookCount += 1
            Return "Mappe" & s_BookCount
        End Function
    End Class

    Public Class Workbooks
        Private ReadOnly m_App As Application

        Friend Sub New(app As Application)
            m_App = app
        End Sub

        ''' <summary>A new workbook with one empty sheet "Tabelle1".</summary>
        Public Function Add() As Workbook
            Dim book As New Workbook(Application.NextBookName)
            m_App.ActiveWorkbook = book
            Return book
        End Function

        ''' <summary>A workbook whose first sheet holds the cells of a tab-separated text file.</summary>
        Public Function Open(fileName As String) As Workbook
            ' This stub reads only tab-separated text, while Excel's Workbooks.Open also opens
            ' Excel's own workbook formats.
            Dim book As Workbook = Add()
            Dim sheet As Worksheet = book.Worksheets(1)
            Dim lines As String() = File.ReadAllLines(fileName)
            For r As Integer = 0 To lines.Length - 1
                Dim fields As String() = lines(r).Split(ControlChars.Tab)
                For c As Integer = 0 To fields.Length - 1
                    If fields(c) <> "" Then sheet.Cells(Tuple.Create(r + 1, c + 1)) = fields(c)
                Next
            Next
            Return book
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly Property Name As String
        Public ReadOnly Property Worksheets As New Sheets

        Friend Sub New(name As String)
            Me.Name = name
            Worksheets.List.Add(New Worksheet(Me, "Tabelle1"))
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly List As New List(Of Worksheet)

        Default Public ReadOnly Property Item(index As Integer) As Worksheet
            Get
                Return List(index - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly m_Book As Workbook
        Private m_File As String
        Friend ReadOnly Property Name As String
        ''' <summary>The filled cells by (row, column), both 1-based.</summary>
        Friend ReadOnly Cells As New Dictionary(Of Tuple(Of Integer, Integer), Object)

        Friend Sub New(book As Workbook, name As String)
            m_Book = book
            Me.Name = name
        End Sub

        ''' <summary>Cells like "A1", "A1:Z1000" or whole columns like "B:B".</summary>
        Public Function Range(address As String) As Range
            Dim m As Match = Regex.Match(address.ToUpperInvariant, "^([A-Z]+)(\d*)(?::([A-Z]+)(\d*))?$")
            If Not m.Success Then Throw New ArgumentException("Adresse ungültig: " & address)
            Dim lastCol As String = If(m.Groups(3).Success, m.Groups(3).Value, m.Groups(1).Value)
            Dim lastRow As String = If(m.Groups(3).Success, m.Groups(4).Value, m.Groups(2).Value)
            Return New Range(Me, If(m.Groups(2).Value = "", 1, CInt(m.Groups(2).Value)), ColumnNumber(m.Groups(1).Value),
                             If(lastRow = "", 1048576, CInt(lastRow)), ColumnNumber(lastCol))
        End Function

        Public Function Columns(address As String) As Range
            Return Range(address)
        End Function

        Private Shared Function ColumnNumber(letters As String) As Integer
            Dim n As Integer = 0
            For Each ch As Char In letters
                n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return n
        End Function

        ''' <summary>Writes the sheet from A1 to its last filled cell as tab-separated text.</summary>
        Friend Sub Save()
            If m_File Is Nothing Then
                m_File = Path.Combine(Path.GetTempPath(), "Excel_" & Now.ToString("yyyyMMdd_HHmmss") & "_" & m_Book.Name & "_" & Name & ".txt")
                Console.WriteLine("Excel: " & m_File)
            End If
            Dim rows As Integer = If(Cells.Count = 0, 0, Cells.Keys.Max(Function(k) k.Item1))
            Dim cols As Integer = If(Cells.Count = 0, 0, Cells.Keys.Max(Function(k) k.Item2))
            Dim lines As New List(Of String)
            For r As Integer = 1 To rows
                Dim fields As New List(Of String)
                For c As Integer = 1 To cols
                    Dim value As Object = Nothing
                    Cells.TryGetValue(Tuple.Create(r, c), value)
                    fields.Add(Convert.ToString(value))
                Next
                lines.Add(String.Join(ControlChars.Tab, fields))
            Next
            File.WriteAllLines(m_File, lines)
        End Sub
    End Class

    Public Class Range
        Private ReadOnly m_Sheet As Worksheet
        Private ReadOnly m_Row1, m_Col1, m_Row2, m_Col2 As Integer

        Friend Sub New(sheet As Worksheet, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
            m_Sheet = sheet
            m_Row1 = row1
            m_Col1 = col1
            m_Row2 = row2
            m_Col2 = col2
        End Sub

        ''' <summary>
        ''' This stub only stores NumberFormat, and it has no effect on the values written out,
        ''' unlike Excel, where it sets the display format of the cells.
        ''' </summary>
        Public Property NumberFormat As Object

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(m_Sheet, 1, m_Col1, 1048576, m_Col2)
            End Get
        End Property

        ''' <summary>Column widths don't exist in a text file.</summary>
        Public Sub AutoFit()
        End Sub

        ''' <summary>One cell's value, or a 1-based 2-D array of the cells.</summary>
        Public Property Value As Object
            Get
                If m_Row1 = m_Row2 AndAlso m_Col1 = m_Col2 Then Return Cell(m_Row1, m_Col1)
                Dim arr As Array = Array.CreateInstance(GetType(Object), {m_Row2 - m_Row1 + 1, m_Col2 - m_Col1 + 1}, {1, 1})
                For r As Integer = m_Row1 To m_Row2
                    For c As Integer = m_Col1 To m_Col2
                        arr.SetValue(Cell(r, c), r - m_Row1 + 1, c - m_Col1 + 1)
                    Next
                Next
                Return arr
            End Get
            Set(value As Object)
                Dim arr As Array = TryCast(value, Array)
                For r As Integer = m_Row1 To m_Row2
                    For c As Integer = m_Col1 To m_Col2
                        If arr Is Nothing Then
                            SetCell(r, c, value)
                        ElseIf r - m_Row1 < arr.GetLength(0) AndAlso c - m_Col1 < arr.GetLength(1) Then
                            SetCell(r, c, arr.GetValue(arr.GetLowerBound(0) + r - m_Row1, arr.GetLowerBound(1) + c - m_Col1))
                        End If
                    Next
                Next
                ' Each assignment rewrites the sheet's text file at once, which Excel never does
                ' on its own.
                m_Sheet.Save()
            End Set
        End Property

        ''' <summary>
        ''' In this stub Value2 is the same as Value, unlike Excel, where Value2 gives dates and
        ''' currency as plain Double.
        ''' </summary>
        Public Property Value2 As Object
            Get
                Return Value
            End Get
            Set(value As Object)
                Me.Value = value
            End Set
        End Property

        Private Function Cell(r As Integer, c As Integer) As Object
            Dim v As Object = Nothing
            m_Sheet.Cells.TryGetValue(Tuple.Create(r, c), v)
            Return v
        End Function

        Private Sub SetCell(r As Integer, c As Integer, v As Object)
            If v Is Nothing OrElse IsDBNull(v) OrElse v.ToString = "" Then
                m_Sheet.Cells.Remove(Tuple.Create(r, c))
            Else
                m_Sheet.Cells(Tuple.Create(r, c)) = v
            End If
        End Sub
    End Class

End Namespace
