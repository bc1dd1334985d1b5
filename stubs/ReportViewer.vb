' Stand-in for Microsoft.Reporting.WinForms (the ReportViewer isn't served here): it loads the RDLC
' named by ReportEmbeddedResource from the assembly that embeds it and shows, in a grid, the rows of
' the data source that the RDLC's data set names, in the RDLC's fields. A missing report fails.
Imports System.Xml.Linq

Namespace Microsoft.Reporting.WinForms

    Public Class ReportDataSource
        Public Property Name As String
        Public Property Value As Object

        Public Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class LocalReport
        Public ReadOnly Property DataSources As New List(Of ReportDataSource)
        Public Property ReportEmbeddedResource As String
    End Class

    Public Class ReportViewer
        Inherits UserControl

        Public ReadOnly Property LocalReport As New LocalReport
        Private ReadOnly m_Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}

        Public Sub New()
            Controls.Add(m_Grid)
        End Sub

        ''' <summary>The rows shown, in the report's fields.</summary>
        Public ReadOnly Property Rows As DataTable
            Get
                Return TryCast(m_Grid.DataSource, DataTable)
            End Get
        End Property

        Public Sub RefreshReport()
            Dim name As String = LocalReport.ReportEmbeddedResource
            Dim asm = AppDomain.CurrentDomain.GetAssemblies().FirstOrDefault(Function(a) Not a.IsDynamic AndAlso a.GetManifestResourceNames().Contains(name))
            If asm Is Nothing Then Throw New InvalidOperationException("Der Bericht " & name & " wurde nicht gefunden.")
            Dim rdl As XDocument
            Using s = asm.GetManifestResourceStream(name)
                rdl = XDocument.Load(s)
            End Using
            Dim ns As XNamespace = rdl.Root.Name.Namespace
            ' Only the RDLC's first data set is read, and its rows go into a plain grid, with the
            ' title taken from the first text box; the real ReportViewer renders the report's
            ' whole layout, evaluating its expressions over every data set.
            Dim dataSet As XElement = rdl.Root.Element(ns + "DataSets").Element(ns + "DataSet")
            Dim source As ReportDataSource = LocalReport.DataSources.FirstOrDefault(Function(d) d.Name = dataSet.Attribute("Name").Value)
            If source Is Nothing Then Throw New InvalidOperationException("Keine Daten für " & dataSet.Attribute("Name").Value & ".")
            Dim data As DataTable = DirectCast(source.Value, DataTable)
            Dim shown As New DataTable
            Dim fields = dataSet.Element(ns + "Fields").Elements(ns + "Field").Select(Function(f) New With {.Name = f.Attribute("Name").Value, .Column = f.Element(ns + "DataField").Value}).ToList
            For Each f In fields
                shown.Columns.Add(f.Name)
            Next
            For Each row As DataRow In data.Rows
                shown.Rows.Add(fields.Select(Function(f) row(f.Column)).ToArray)
            Next
            Dim title As XElement = rdl.Descendants(ns + "Textbox").FirstOrDefault()
            If title IsNot Nothing Then Text = title.Descendants(ns + "Value").First().Value
            m_Grid.DataSource = shown
        End Sub
    End Class

End Namespace
