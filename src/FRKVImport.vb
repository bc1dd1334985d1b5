Imports System.IO
Imports System.Text
Imports Ionic.Zip
Imports CloudServices
Imports TORTERIO
Imports TORTERIO.XMLStructure
''' <summary>
''' Form that loads an RKV export package, shows its DWF and DWG drawings in two grids with proposed
''' target folders, and on import copies the chosen drawings and writes the exported tables into the
''' RKV database tables. The package is a zip read from a .rkvexp file or from a cloud document.
''' cmdImportRKV_Click reads m_TempFolder, both grids and the five datasets, which only the two load
''' handlers fill. Those handlers enable the import button only after all five datasets have been
''' read.
''' </summary>
Public Class FRKVImport
    ''' <summary>
    ''' Database access used for every query, history update, insert and update in this form.
    ''' </summary>
    Private m_ds As TORTERIODataSource
    Private m_PluginManager As TORTERIO.PlugInLib.PlugInManager
    ''' <summary>
    ''' Folder under the application temp folder, named by a new GUID on each load, into which the
    ''' package is extracted. The copy step reads drawings from its "RKVView" and "dwg" subfolders,
    ''' and LoeschenTempFiles deletes only the folder held here at that moment.
    ''' </summary>
    Private m_TempFolder As String
    ''' <summary>
    ''' Customer DWG base path from Exportinfo.xml; DWGAusgabe uses it to test whether a drawing's
    ''' folder exists and, by plain concatenation, as the fallback target suggestion.
    ''' </summary>
    Private m_DWGPfad As String = ""
    Private m_DWFPfad As String = ""
    ''' <summary>
    ''' Names of the .dwf files found under m_TempFolder by DirSearch, which only appends, so the
    ''' load handlers clear it before each DWFAusgabe.
    ''' </summary>
    Private m_ListOfDWFNames As New List(Of String)
    ''' <summary>
    ''' Protocol text shown after the import; it is recreated at the start of each import click, and
    ''' ImportRKVDataset appends to it, so that method relies on the click having set it first.
    ''' </summary>
    Private m_Meldung As StringBuilder
    ''' <summary>
    ''' One dataset per exported table (area, line, point, drawing reference, geometry); each is
    ''' replaced on every load, and its first table is renamed there and later written by
    ''' ImportRKVDataset.
    ''' </summary>
    Private m_dsArea As New DataSet
    Private m_dsLine As New DataSet
    Private m_dsPoint As New DataSet
    Private m_dsRef As New DataSet
    Private m_dsGEOM As New DataSet

#Region "Konstanten"
    ''' <summary>
    ''' Full table names; ImportRKVDataset compares "RKV." plus the upper-cased dataset table name
    ''' with the geometry name to choose the ID handling and to skip the history update.
    ''' </summary>
    Private Const RKV_AREA_TABLE As String = "RKV.T_ITEMS_AREA"
    Private Const RKV_LINE_TABLE As String = "RKV.T_ITEMS_LINE"
    Private Const RKV_POINT_TABLE As String = "RKV.T_ITEMS_POINT"
    Private Const RKV_GEOM_TABLE As String = "RKV.T_ITEMS_GEOM"

#End Region
#Region "Eigenschaften"
    Private m_Count As Integer = 0
#End Region

    ''' <summary>
    ''' Stores the data source and plug-in manager, then builds the grid columns once.
    ''' AutoGenerateColumns is off, so when DWFAusgabe and DWGAusgabe later assign a DataTable, only
    ''' these predefined columns appear, bound through their data property names.
    ''' </summary>
    Public Sub New(ByVal ds As TORTERIODataSource, pluginManager As TORTERIO.PlugInLib.PlugInManager)
        InitializeComponent()
        m_ds = ds
        m_PluginManager = pluginManager
        dgdwf.AutoGenerateColumns = False
        dgdwg.AutoGenerateColumns = False
        LoadDGDWFStruktur()
        LoadDGDWGStruktur()
    End Sub
    ''' <summary>
    ''' Defines the DWF grid: a selection checkbox, file name, the "present" flag, the target
    ''' folder, and a "..." button column that dgdwf_CellContentClick recognises by the name
    ''' "cmdZuw".
    ''' </summary>
    Private Sub LoadDGDWFStruktur()
        Try
            BLL.FMCommon.AddCheckboxColumnToDG(dgdwf, "colCHK", "", "Sel", 25, DataGridViewAutoSizeColumnsMode.None, False, True, False)
            BLL.FMCommon.AddTextboxColumnToDG(dgdwf, "colDWFName", "DWF Name", "dwfname", 100, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgdwf, "colDWFVorh", "DWF vorh.", "dwfvorh", 100, 50, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgdwf, "colZiel", "Zielpfad", "ziel", 100, 50, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            Dim cmdSpalte As New DataGridViewButtonColumn()
            cmdSpalte.Name = "cmdZuw"
            cmdSpalte.HeaderText = ""
            cmdSpalte.Text = "..."
            cmdSpalte.ToolTipText = "Zielpfad auswählen"
            cmdSpalte.Width = 50
            cmdSpalte.UseColumnTextForButtonValue = True
            dgdwf.Columns.Add(cmdSpalte)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler beim Laden der RKV-View Plandaten Struktur." & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Defines the DWG grid. "colUebernahme" marks rows to import, "colChk" makes the import use
    ''' the folder of "colZielVorschlag" instead of "colZiel", and the "cmdDWGZuw" button lets the
    ''' user pick "colZiel".
    ''' </summary>
    Private Sub LoadDGDWGStruktur()
        Try

            BLL.FMCommon.AddCheckboxColumnToDG(dgdwg, "colUebernahme", "Übernehmen", "uebernahme", 100, DataGridViewAutoSizeColumnsMode.None, False, True, False)
            BLL.FMCommon.AddTextboxColumnToDG(dgdwg, "colDWGName", "DWGname", "dwgname", 100, 200, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgdwg, "colPfadVorh", "Pfad vorh.", "pfadvorh", 100, 50, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgdwg, "colDWGVorh", "DWG vorh.", "dwgvorh", 100, 50, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgdwg, "colZielVorschlag", "Zielpfad Vorschlag", "dwgZielVorschlag", 100, 200, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddTextboxColumnToDG(dgdwg, "colZiel", "Zielpfad", "dwgziel", 100, 200, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            BLL.FMCommon.AddCheckboxColumnToDG(dgdwg, "colChk", "mit Vorschlags DWG übernehmen", "chk", 100, DataGridViewAutoSizeColumnsMode.None, False, True, False)

            Dim cmdSpalte As New DataGridViewButtonColumn()
            cmdSpalte.Name = "cmdDWGZuw"
            cmdSpalte.HeaderText = ""
            cmdSpalte.Text = "..."
            cmdSpalte.ToolTipText = "Zielpfad auswählen"
            cmdSpalte.Width = 50
            cmdSpalte.UseColumnTextForButtonValue = True
            dgdwg.Columns.Add(cmdSpalte)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler beim Laden der AutoCAD Plandaten Struktur." & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the import. It optionally copies the selected DWF and DWG files from the extracted
    ''' package into their target folders, then builds a map from DWG file name to target folder. It
    ''' then writes the five datasets to the database in a fixed order and shows the collected
    ''' protocol. Any exception, including one rethrown by ImportRKVDataset, ends the run in the
    ''' outer Catch, so later datasets are not written and the protocol window is not shown.
    ''' </summary>
    Private Sub cmdImportRKV_Click(sender As Object, e As EventArgs) Handles cmdImportRKV.Click
        Try
            m_Meldung = New StringBuilder
            Dim dicDWGs As New Dictionary(Of String, String)
            If chkCopyFiles.Checked Then
                Dim isHistoriesiert As Boolean = False
                Dim lstHistory As New List(Of String)
                'DWF Daten übernehmen
                For Each dgr As DataGridViewRow In dgdwf.Rows
                    ' Only checked DWF rows are processed; a DBNull checkbox counts as unchecked.
                    If Not IsDBNull(dgr.Cells("colChk").Value) AndAlso dgr.Cells("colChk").Value = True Then
                        ' Extracted DWF drawings are expected in the "RKVView" subfolder of the
                        ' temp folder.
                        Dim tSrcDWFPath As String = Path.Combine(m_TempFolder, "RKVView\")
                        Dim tDWFLen As Integer = 0
                        ' The prefix used to pick related files depends on whether characters 11
                        ' to 13 of the name are digits. For "AB1234_PLAN001x.dwf" they are "001",
                        ' so the first 14 characters "AB1234_PLAN001" are used; otherwise only 10
                        ' are used. A name shorter than 14 characters makes Substring throw and
                        ' ends the import.
                        If IsNumeric(dgr.Cells("colDWFName").Value.ToString.Substring(11, 3)) Then
                            tDWFLen = 14
                        Else
                            tDWFLen = 10
                        End If
                        'zuerst die (alte) DWF History erstellen
                        Try

                            ' lstHistory records each target folder already backed up during this
                            ' click, so a folder shared by several DWF rows is copied into its
                            ' history only once. A failure here is only reported, and the copy
                            ' below still runs.
                            If Not isHistoriesiert OrElse Not lstHistory.Contains(dgr.Cells("colZiel").Value) Then
                                ' The history folder lies inside the target folder as
                                ' "DWFHistorie\<first 6 characters of the DWF name>_<timestamp
                                ' from ToX14Date>".
                                Dim HistoryPath As String = Path.Combine(dgr.Cells("colziel").Value, "DWFHistorie\" & dgr.Cells("colDwfname").Value.ToString.Substring(0, 6) & "_" & BLL.FMCommon.ToX14Date(Now))
                                BLL.FMCommon.DirectoryCopy(dgr.Cells("colZiel").Value, HistoryPath, False)
                                isHistoriesiert = True
                                lstHistory.Add(dgr.Cells("colZiel").Value)
                            End If

                        Catch ex As Exception
                            MsgBox("Fehler bei der Historiesierung der DWF-Dateien " & ex.Message, MsgBoxStyle.Information)
                        End Try
                        ' Collected before tSrcDWFPath is extended with the file name below, so
                        ' the pattern search runs in the RKVView folder itself; Directory.GetFiles
                        ' throws if that folder does not exist.
                        Dim tFiles As String() = Directory.GetFiles(tSrcDWFPath, dgr.Cells("colDwfname").Value.ToString.Substring(0, tDWFLen) & "*")

                        tSrcDWFPath = tSrcDWFPath & dgr.Cells("colDwfname").Value.ToString
                        ' The exactly named DWF is copied first; a missing source file or an empty
                        ' target is only logged to the protocol.
                        If File.Exists(tSrcDWFPath) Then
                            If dgr.Cells("colZiel").Value <> String.Empty Then
                                Dim tDest As String = dgr.Cells("colZiel").Value & "\" & dgr.Cells("colDwfname").Value.ToString
                                If File.Exists(tDest) Then
                                    File.Delete(tDest)
                                End If
                                File.Copy(tSrcDWFPath, tDest, True)
                                m_Meldung.Append("Kopieren von " & dgr.Cells("colDwfname").Value.ToString & " in den Ordner " & dgr.Cells("colZiel").Value & vbNewLine)
                            Else
                                m_Meldung.Append("Kein Zielpfad(" & dgr.Cells("colDWFname").Value.ToString & ") angegeben" & vbNewLine)
                            End If
                        Else
                            m_Meldung.Append(dgr.Cells("colDwfname").Value.ToString & " konnte nicht im expdat File gefunden werden(RKVVIEW Ordner)" & vbNewLine)
                        End If
                        'File
                        For Each str As String In tFiles
                            ' Every file in RKVView whose name starts with the prefix is copied as
                            ' well; the named DWF itself starts with that prefix and so matches
                            ' again.
                            If dgr.Cells("colZiel").Value <> String.Empty Then
                                Dim tDest As String = dgr.Cells("colZiel").Value & "\" & System.IO.Path.GetFileName(str)
                                If File.Exists(tDest) Then
                                    File.Delete(tDest)
                                End If
                                File.Copy(str, tDest, True)
                                m_Meldung.Append("Files kopieren von " & str & " nach " & tDest & vbNewLine)
                            Else
                                m_Meldung.Append("Kein Zielpfad(" & dgr.Cells("colDWFname").Value.ToString & ") angegeben" & vbNewLine)
                            End If
                        Next
                    End If
                Next
                ' Each DWG row takes the file name after the last backslash of its relative name,
                ' e.g. "sub\plan.dwg" gives "plan.dwg", and looks for it directly in the "dwg"
                ' subfolder of the temp folder.
                For Each dg As DataGridViewRow In dgdwg.Rows
                    'nur die zur Übernahme ausgewählten DWGs kopieren
                    If Not dg.Cells("colUebernahme").Value = True Then Continue For
                    Dim Dwgnam() As String = dg.Cells("coldwgname").Value.ToString().Split("\")
                    Dim tFilenamedwg As String = Dwgnam(Dwgnam.Length() - 1)
                    Dim srcDWGPath As String = Path.Combine(m_TempFolder, "dwg\")
                    srcDWGPath = srcDWGPath & tFilenamedwg
                    'wenn die Checkbox True dann in den Ordner des Vorschlags, sonst in den Zielpfad
                    Dim tZiel As String = dg.Cells("colZiel").Value.ToString
                    ' With "colChk" set, the target is the folder of the suggested full path, e.g.
                    ' "D:\Plans\plan.dwg" gives "D:\Plans".
                    If Not IsDBNull(dg.Cells("colChk").Value) AndAlso dg.Cells("colChk").Value Then tZiel = Path.GetDirectoryName(dg.Cells("colZielVorschlag").Value)
                    If File.Exists(srcDWGPath) Then
                        If tZiel <> String.Empty Then
                            Dim tDest As String = tZiel & "\" & tFilenamedwg
                            ' File.Copy is called here without the overwrite flag, so an existing
                            ' target has to be removed first or the copy would throw.
                            If File.Exists(tDest) Then
                                File.Delete(tDest)
                            End If
                            File.Copy(srcDWGPath, tDest)
                            m_Meldung.Append("Kopieren von " & dg.Cells("colDwgname").Value.ToString & " In den Ordner " & tZiel & vbNewLine)
                        Else
                            m_Meldung.Append("Kein Zielpfad(" & dg.Cells("colDwgname").Value.ToString & ") angegeben" & vbNewLine)
                        End If
                    Else
                        m_Meldung.Append(tFilenamedwg & " konnte nicht im expdat File gefunden werden(dwg Ordner)" & vbNewLine)
                    End If
                Next
            End If
            'Grid analysieren + in dict eintragen
            For Each dg As DataGridViewRow In dgdwg.Rows
                ' This map is built whether or not files were copied, so dwg_name values are
                ' redirected to the chosen folders even when chkCopyFiles is off.
                If Not IsDBNull(dg.Cells("colUebernahme")) AndAlso dg.Cells("colUebernahme").Value = True Then
                    'wenn die Checkbox True dann den Vorschlagspfad, sonst den Zielpfad
                    If Not IsDBNull(dg.Cells("colChk").Value) AndAlso dg.Cells("colChk").Value Then
                        Dim Dwgnam() As String = dg.Cells("coldwgname").Value.ToString().Split("\")
                        ' The map is keyed by bare file name and filled through the indexer, so
                        ' two rows with the same file name do not throw; the later row's folder
                        ' wins.
                        dicDWGs(Dwgnam(Dwgnam.Length() - 1)) = Path.GetDirectoryName(dg.Cells("colZielVorschlag").Value)
                    ElseIf Not IsDBNull(dg.Cells("colZiel").Value) Then
                        Dim Dwgnam() As String = dg.Cells("coldwgname").Value.ToString().Split("\")
                        dicDWGs(Dwgnam(Dwgnam.Length() - 1)) = dg.Cells("colZiel").Value
                    End If
                End If
            Next

            ' Shared by the five calls. Area, line and point inserts record "table_exportedID"
            ' mapped to the new database ID, and the geometry import reads those entries, so the
            ' geometry dataset must stay after area, line and point.
            Dim dictRkvElementIdsChanged As New Dictionary(Of String, Integer)
            ImportRKVDataset(m_dsArea, dicDWGs, dictRkvElementIdsChanged)
            ImportRKVDataset(m_dsLine, dicDWGs, dictRkvElementIdsChanged)
            ImportRKVDataset(m_dsPoint, dicDWGs, dictRkvElementIdsChanged)
            ImportRKVDataset(m_dsRef, dicDWGs, dictRkvElementIdsChanged)
            ImportRKVDataset(m_dsGEOM, dicDWGs, dictRkvElementIdsChanged)

            ' The protocol also holds every history statement and row text appended by
            ' ImportRKVDataset.
            BLL.FMCommon.ShowMeldungsFenster(m_Meldung.ToString, 800, 600, "Importinformation")
            MsgBox("Import erfolgreich abgeschlossen.", MsgBoxStyle.Information, "Import...")
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Import der RKV Daten." & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Writes the first table of one dataset to the RKV table of the same name. It first rewrites
    ''' dwg_name to the chosen target folders. Except for the geometry table, it then closes the
    ''' open rows of each distinct gewerk_id and drawing pair by setting END_DATE. Finally it
    ''' inserts each row, or for geometry rows updates an existing one. Errors are shown and
    ''' rethrown so the caller stops the whole import.
    ''' </summary>
    Private Sub ImportRKVDataset(ds As DataSet, tDicDwgZiel As Dictionary(Of String, String), dicRkvElementIdsChanged As Dictionary(Of String, Integer))
        Try
            Dim dicGewerkIDDWGNAME As New Dictionary(Of String, String)
            ' A dataset whose schema file was absent from the package has no tables and is
            ' skipped.
            If ds.Tables.Count > 0 Then
                'dwgname check
                Dim dt = ds.Tables(0)

                For Each dr As DataRow In dt.Rows
                    ' Only the file-name part of dwg_name is looked up. "X\Y\plan.dwg" with the
                    ' map entry "plan.dwg" to "D:\Plans" becomes "D:\Plans\plan.dwg"; rows whose
                    ' file name is not in the map keep their exported path.
                    If tDicDwgZiel.ContainsKey(Path.GetFileName(dr.Item("dwg_name"))) Then
                        dr.Item("dwg_name") = Path.Combine(tDicDwgZiel.Item(Path.GetFileName(dr.Item("dwg_name"))), Path.GetFileName(dr.Item("dwg_name")))
                    End If
                    ' Collects each distinct gewerk_id and dwg_name combination once, joined with
                    ' "|" and using the already rewritten dwg_name; the dictionary value is never
                    ' used.
                    If Not dicGewerkIDDWGNAME.ContainsKey(dr.Item("gewerk_id") & "|" & dr.Item("DWG_NAME")) Then
                        dicGewerkIDDWGNAME.Add(dr.Item("gewerk_id") & "|" & dr.Item("DWG_NAME"), Nothing)
                    End If
                Next
                ' Depends on the load handlers having renamed the table, e.g. "T_ITEMS_AREA" gives
                ' "RKV.T_ITEMS_AREA".
                Dim tTableName As String = "RKV." & dt.TableName.ToUpper
                'wenn geom nicht historisiert
                If Not tTableName = RKV_GEOM_TABLE Then
                    For Each snam As String In dicGewerkIDDWGNAME.Keys
                        Dim tGewerkIDDWGNAME() As String = snam.Split("|")
                        ' Closes every still open row (END_DATE null or empty) of this combination
                        ' by setting END_DATE to today as yyyyMMdd, before the new rows are
                        ' inserted.
                        Dim tHistoryStatement As String = "UPDATE " & tTableName & " Set END_DATE='" & Now.ToString("yyyyMMdd") & "' WHERE IsNull(END_DATE,'')=''" & vbNewLine

                        ' With chkFilename checked, only the part of DWG_NAME after its last
                        ' backslash is compared with @dwgfilename. For "A\B\plan.dwg", REVERSE
                        ' gives "gwd.nalp\B\A", the first backslash is at position 9, and Right
                        ' with length 8 yields "plan.dwg". Otherwise the full path must equal
                        ' @dwgname.
                        If chkFilename.Checked Then
                            tHistoryStatement &= " and IsNull(DWG_NAME,'') <> '' And Right(DWG_NAME, CHARINDEX('\', REVERSE(DWG_NAME)) -1) =@dwgfilename" & vbNewLine
                        Else
                            tHistoryStatement &= " And DWG_NAME =@dwgname " & vbNewLine
                        End If

                        tHistoryStatement &= " And gewerk_id=@gewerkid"
                        m_Meldung.Append(tHistoryStatement & " dwgname=" & tGewerkIDDWGNAME(1) & vbNewLine)
                        ' Both name parameters are always passed; the statement references only
                        ' the one the branch above chose.
                        m_ds.ExcecuteNonQuery(tHistoryStatement, m_ds.GetNewParameter("@dwgname", tGewerkIDDWGNAME(1)), m_ds.GetNewParameter("@dwgfilename", System.IO.Path.GetFileName(tGewerkIDDWGNAME(1))), m_ds.GetNewParameter("@gewerkid", tGewerkIDDWGNAME(0)))
                    Next
                End If

                Dim prs As New List(Of System.Data.Common.DbParameter)
                For Each dr As DataRow In dt.Rows
                    ' A fresh manager per row, so parameters from the previous row are not carried
                    ' over.
                    Dim im As New BLL.InsertUpateManager(m_ds, tTableName)
                    ' This builder only collects a readable "column = value" list for the
                    ' protocol; the manager performs the actual statement.
                    Dim sb As New StringBuilder("insert into " & tTableName & " " & vbNewLine)
                    Dim dowork As Boolean = True
                    ' Geometry rows refer to area, line or point items by ID. The ID is translated
                    ' to the one assigned during this run's earlier inserts when such an entry
                    ' exists. A GEOM_TYPE other than A, L or P leaves the key empty, so the
                    ' exported ID is kept.
                    If tTableName = RKV_GEOM_TABLE Then
                        Dim tGeomTablename As String = ""
                        Dim tGeomType As String = dr.Item("GEOM_TYPE").ToString.ToUpper
                        Dim tgeomId As Integer = CInt(dr.Item("ID"))
                        Select Case tGeomType
                            Case "A"
                                tGeomTablename = "RKV.T_ITEMS_AREA_" & tgeomId.ToString
                            Case "L"
                                tGeomTablename = "RKV.T_ITEMS_LINE_" & tgeomId.ToString
                            Case "P"
                                tGeomTablename = "RKV.T_ITEMS_POINT_" & tgeomId.ToString

                        End Select
                        ' Example: an area row exported with ID 5 that received 812 left the entry
                        ' "RKV.T_ITEMS_AREA_5" = 812, so a geometry row with type "a" and ID 5 is
                        ' written with ID 812.
                        If dicRkvElementIdsChanged.ContainsKey(tGeomTablename) Then
                            tgeomId = dicRkvElementIdsChanged.Item(tGeomTablename)
                            dr.Item("ID") = tgeomId
                        End If

                        'prüfen ob die ID aus vorgang vorhanden ist
                        Dim tGeomIDVorh = m_ds.GetValue("select isnull(id,0) from RKV.T_ITEMS_GEOM WHERE id=@id and geom_type=@gt", m_ds.GetNewParameter("@id", tgeomId), m_ds.GetNewParameter("@gt", dr.Item("geom_type")))
                        ' An existing geometry row with this id and geom_type switches to an
                        ' update keyed on both; otherwise id and geom_type become inserted values.
                        If Not tGeomIDVorh Is Nothing AndAlso tGeomIDVorh > 0 Then
                            dowork = False
                            im.AddWhereParameter("id", tgeomId)
                            im.AddWhereParameter("geom_type", tGeomType)
                        Else
                            im.AddDataParameter("id", tgeomId)
                            im.AddDataParameter("geom_type", tGeomType)
                        End If

                    End If
                    'create parameter
                    For Each clm As DataColumn In dt.Columns
                        ' id and geom_type are excluded here because they are set above for
                        ' geometry rows only, so rows of the other tables are inserted without an
                        ' id; the two dwg_name_* columns are never written.
                        If Not clm.ColumnName.ToLower = "id" AndAlso Not clm.ColumnName.ToLower = "geom_type" AndAlso Not clm.ColumnName.ToLower = "dwg_name_full" AndAlso Not clm.ColumnName.ToLower = "dwg_name_rel" Then
                            'col zu param
                            im.AddDataParameter(clm.ColumnName.ToLower, dr.Item(clm.ColumnName))
                            ' Byte arrays are still written to the table but left out of the
                            ' protocol text.
                            If Not TypeOf dr.Item(clm.ColumnName) Is Byte() Then
                                sb.Append(clm.ColumnName & " = " & dr.Item(clm.ColumnName) & ", ")
                            End If
                        End If
                    Next
                    m_Meldung.Append(sb).Append(vbNewLine)
                    If dowork Then
                        im.PerformInsert()


                        'wenn nicht geom table dann die neue zuweisung der element id merken
                        If Not tTableName = RKV_GEOM_TABLE Then
                            ' For non-geometry tables, the new row's id is taken as the table's
                            ' largest id right after the insert and stored under
                            ' "table_exportedID". A second row with the same exported ID in one
                            ' table makes Dictionary.Add throw.
                            Dim tMaxIDSql As String = "select max(id) from " & tTableName
                            Dim tMaxId As Integer = m_ds.GetValue(tMaxIDSql)
                            dicRkvElementIdsChanged.Add(tTableName & "_" & dr.Item("ID"), tMaxId)
                        End If

                    Else
                        im.PerformUpdate()
                    End If

                Next

            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler beim Import!" & vbNewLine & ex.Message, ex)
            ' Rethrown so cmdImportRKV_Click stops before the remaining datasets; the error is
            ' therefore shown twice.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads a package from a local .rkvexp zip file. It extracts the archive into a new temp
    ''' folder, reads Exportinfo.xml for the customer paths and the DWG list, fills both grids and
    ''' reloads the five datasets. Any exception skips enabling the import button.
    ''' </summary>
    Private Sub cmdFileAuswahl_Click(sender As Object, e As EventArgs) Handles cmdFileAuswahl.Click
        Try
            Dim ofd As New OpenFileDialog
            ofd.Filter = "RKV Exports (*.rkvexp)|*.rkvexp"
            If ofd.ShowDialog() = DialogResult.OK Then
                Dim fpr As New TORTERIO.FProgress
                fpr.Caption = "Daten werden verarbeitet"
                fpr.Show()
                Dim ZipFile As ZipFile = ZipFile.Read(ofd.FileName)
                ' A new GUID folder per load keeps packages apart; the previous folder is not
                ' deleted here.
                m_TempFolder = Path.Combine(TORTERIO.Utilites.Info.TempFolder, Guid.NewGuid.ToString)
                For Each entry As ZipEntry In ZipFile
                    ' Entries whose path would resolve outside the temp folder are not extracted.
                    If IsInsideFolder(m_TempFolder, entry.FileName) Then
                        entry.Extract(m_TempFolder)
                    End If
                Next
                ZipFile.Dispose()
                Dim dsExportinfo As New DataSet
                ' Only the first row of the first table is read; it has to contain
                ' CustomerDWFPath, CustomerDWGPath and DWGFilesRel.
                dsExportinfo.ReadXml(Path.Combine(m_TempFolder, "Exportinfo.xml"))
                dsExportinfo.Tables(0).TableName = "Exportinfo"
                m_DWFPfad = dsExportinfo.Tables(0).Rows(0)("CustomerDWFPath")
                m_DWGPfad = dsExportinfo.Tables(0).Rows(0)("CustomerDWGPath")
                'Füllung der DGVs
                m_ListOfDWFNames.Clear()
                ' DWFAusgabe scans the whole temp folder, so it needs the extraction finished and
                ' the name list cleared just before.
                DWFAusgabe()
                DWGAusgabe(dsExportinfo)


                ' The previous package's datasets are released and replaced, so a table absent
                ' from this package cannot carry over from an earlier load.
                If Not m_dsArea Is Nothing Then
                    m_dsArea.Dispose()
                End If
                If Not m_dsLine Is Nothing Then
                    m_dsLine.Dispose()
                End If
                If Not m_dsPoint Is Nothing Then
                    m_dsPoint.Dispose()
                End If
                If Not m_dsRef Is Nothing Then
                    m_dsRef.Dispose()
                End If
                If Not m_dsGEOM Is Nothing Then
                    m_dsGEOM.Dispose()
                End If

                m_dsArea = New DataSet
                m_dsLine = New DataSet
                m_dsPoint = New DataSet
                m_dsRef = New DataSet
                m_dsGEOM = New DataSet

                ' Reading the schema first makes the columns and types come from the schema file
                ' rather than being inferred from the data; the data file is read only when its
                ' schema file exists.
                If File.Exists(Path.Combine(m_TempFolder, "T_ITEMS_AREA_Schema.xml")) Then
                    m_dsArea.ReadXmlSchema(Path.Combine(m_TempFolder, "T_ITEMS_AREA_Schema.xml"))
                    m_dsArea.ReadXml(Path.Combine(m_TempFolder, "T_ITEMS_AREA.xml"))
                    ' ImportRKVDataset turns this table name into the target table name.
                    m_dsArea.Tables(0).TableName = "T_ITEMS_AREA"
                End If
                If File.Exists(Path.Combine(m_TempFolder, "T_ITEMS_LINE_Schema.xml")) Then
                    m_dsLine.ReadXmlSchema(Path.Combine(m_TempFolder, "T_ITEMS_LINE_Schema.xml"))
                    m_dsLine.ReadXml(Path.Combine(m_TempFolder, "T_ITEMS_LINE.xml"))
                    m_dsLine.Tables(0).TableName = "T_ITEMS_LINE"
                End If
                If File.Exists(Path.Combine(m_TempFolder, "T_ITEMS_POINT_Schema.xml")) Then
                    m_dsPoint.ReadXmlSchema(Path.Combine(m_TempFolder, "T_ITEMS_POINT_Schema.xml"))
                    m_dsPoint.ReadXml(Path.Combine(m_TempFolder, "T_ITEMS_POINT.xml"))
                    m_dsPoint.Tables(0).TableName = "T_ITEMS_POINT"
                End If
                If File.Exists(Path.Combine(m_TempFolder, "T_ITEMS_DRAWING_REF_Schema.xml")) Then
                    m_dsRef.ReadXmlSchema(Path.Combine(m_TempFolder, "T_ITEMS_DRAWING_REF_Schema.xml"))
                    m_dsRef.ReadXml(Path.Combine(m_TempFolder, "T_ITEMS_DRAWING_REF.xml"))
                    m_dsRef.Tables(0).TableName = "T_ITEMS_DRAWING_REF"
                End If
                If File.Exists(Path.Combine(m_TempFolder, "T_ITEMS_GEOM_Schema.xml")) Then
                    m_dsGEOM.ReadXmlSchema(Path.Combine(m_TempFolder, "T_ITEMS_GEOM_Schema.xml"))
                    m_dsGEOM.ReadXml(Path.Combine(m_TempFolder, "T_ITEMS_GEOM.xml"))
                    m_dsGEOM.Tables(0).TableName = "T_ITEMS_GEOM"
                End If

                fpr.Close()
                cmdImportRKV.Enabled = True
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler beim analysieren des Datenexports." & vbNewLine & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the same kind of package from the cloud document service for the current user. It runs
    ''' the same extraction and loading steps as cmdFileAuswahl_Click, with the archive read from
    ''' the document bytes in memory.
    ''' </summary>
    Private Sub cmdCloudLoad_Click(sender As Object, e As EventArgs) Handles cmdCloudLoad.Click
        Try
            If Not CloudServices.CloudServices.CurrentUser Is Nothing Then
                Dim service As New CloudServices.CloudServices(CloudServices.CloudServices.CurrentUser.URL)
                If Not service Is Nothing Then
                    Dim error_msg As String = Nothing
                    Dim doc_cat As CloudServices.CloudServices.DOC_CAT = CloudServices.CloudServices.DOC_CAT.SERVICES_EXPORTROOT
                    Dim doc_wid As CloudServices.CloudServices.DOC_WID = CloudServices.CloudServices.DOC_WID.PARTNER_DATA_COMMON_EXPORT_RKV
                    Dim doc As TORTERIO.BLL.Documents.Document = CloudServices.Dialogs.GetDocumentDialog_SelectHID(service, CloudServices.CloudServices.CurrentUser.UserName, CloudServices.CloudServices.CurrentUser.Password, doc_cat, doc_wid, error_msg, System.Windows.Application.Current.MainWindow)
                    ' Neither a document nor an error message is treated as no selection, and
                    ' nothing happens.
                    If doc Is Nothing AndAlso error_msg Is Nothing Then
                    Else
                        If doc Is Nothing AndAlso Not error_msg Is Nothing Then
                            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler beim auswählen des Datenexports." & vbNewLine & error_msg, New Exception(error_msg))
                        Else
                            ' Export

                            Dim fpr As New TORTERIO.FProgress
                            fpr.Caption = "Daten werden verarbeitet"
                            fpr.Show()
                            ' The memory stream wraps doc.Data and is disposed when the block
                            ' ends; by then every entry has been written to disk.
                            Using mstrm As New System.IO.MemoryStream(doc.Data)

                                Dim ZipFile As ZipFile = ZipFile.Read(mstrm)
                                m_TempFolder = Path.Combine(TORTERIO.Utilites.Info.TempFolder, Guid.NewGuid.ToString)
                                For Each f As ZipEntry In ZipFile
                                    If IsInsideFolder(m_TempFolder, f.FileName) Then
                                        f.Extract(m_TempFolder)
                                    End If
                                Next
                                Dim dsExportinfo As New DataSet
                                dsExportinfo.ReadXml(Path.Combine(m_TempFolder, "Exportinfo.xml"))
                                dsExportinfo.Tables(0).TableName = "Exportinfo"
                                m_DWFPfad = dsExportinfo.Tables(0).Rows(0)("CustomerDWFPath")
                                m_DWGPfad = dsExportinfo.Tables(0).Rows(0)("CustomerDWGPath")
                                'Füllung der DGVs
                                m_ListOfDWFNames.Clear()
                                DWFAusgabe()
                                DWGAusgabe(dsExportinfo)

                                m_dsArea = New DataSet
                                m_dsLine = New DataSet
                                m_dsPoint = New DataSet
                                m_dsRef = New DataSet
                                m_dsGEOM = New DataSet

                                If System.IO.File.Exists(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_AREA_Schema.xml")) Then
                                    m_dsArea.ReadXmlSchema(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_AREA_Schema.xml"))
                                    m_dsArea.ReadXml(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_AREA.xml"))
                                    m_dsArea.Tables(0).TableName = "T_ITEMS_AREA"
                                End If
                                If System.IO.File.Exists(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_LINE_Schema.xml")) Then
                                    m_dsLine.ReadXmlSchema(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_LINE_Schema.xml"))
                                    m_dsLine.ReadXml(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_LINE.xml"))
                                    m_dsLine.Tables(0).TableName = "T_ITEMS_LINE"
                                End If
                                If System.IO.File.Exists(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_POINT_Schema.xml")) Then
                                    m_dsPoint.ReadXmlSchema(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_POINT_Schema.xml"))
                                    m_dsPoint.ReadXml(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_POINT.xml"))
                                    m_dsPoint.Tables(0).TableName = "T_ITEMS_POINT"
                                End If
                                If System.IO.File.Exists(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_DRAWING_REF_Schema.xml")) Then
                                    m_dsRef.ReadXmlSchema(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_DRAWING_REF_Schema.xml"))
                                    m_dsRef.ReadXml(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_DRAWING_REF.xml"))
                                    m_dsRef.Tables(0).TableName = "T_ITEMS_DRAWING_REF"
                                End If
                                If System.IO.File.Exists(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_GEOM_Schema.xml")) Then
                                    m_dsGEOM.ReadXmlSchema(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_GEOM_Schema.xml"))
                                    m_dsGEOM.ReadXml(System.IO.Path.Combine(m_TempFolder, "T_ITEMS_GEOM.xml"))
                                    m_dsGEOM.Tables(0).TableName = "T_ITEMS_GEOM"
                                End If

                                fpr.Close()
                                cmdImportRKV.Enabled = True
                            End Using
                        End If
                    End If
                End If
            Else
                ' Reached when CloudServices.CurrentUser is Nothing.
                MsgBox("Es wurden keine Daten zum Exportieren In die Cloud gefunden!", MsgBoxStyle.Exclamation)
            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler beim analysieren des Datenexports." & vbNewLine & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the current temp folder recursively; failures are shown rather than thrown, so
    ''' closing the form still proceeds.
    ''' </summary>
    Private Sub LoeschenTempFiles()
        Try
            If Directory.Exists(m_TempFolder) Then
                Try
                    Directory.Delete(m_TempFolder, True)
                Catch ex As Exception
                    TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler beim Löschen der Temporären Daten auf " & m_TempFolder & ".", ex)
                End Try
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler beim Löschen der Tempfiles " & vbNewLine & ex.Message, ex)
        End Try

    End Sub

#Region "Ausgabe"
    ''' <summary>
    ''' Fills the DWF grid: every .dwf in the package gets a preselected row. Its target folder is
    ''' proposed first from the fmsproject table and otherwise from the FMS tree returned by the
    ''' plug-in manager. If the plug-in returns no tree, a message is shown and the grid keeps its
    ''' previous content.
    ''' </summary>
    Private Sub DWFAusgabe()
        Try
            'Nur in Temp\RKVView DWF Pläne stehen
            Dim tDirInfo As New System.IO.DirectoryInfo(m_TempFolder)
            DirSearch(tDirInfo)
            Dim tDTDWFFiles As New DataTable
            tDTDWFFiles.Columns.Add("Sel")
            tDTDWFFiles.Columns.Add("dwfname")
            tDTDWFFiles.Columns.Add("dwfvorh")
            tDTDWFFiles.Columns.Add("ziel")


            Dim tFmsNodes As Object = m_PluginManager.QueryInformation("nodes", "FMS Baum", "ThemeReportFiles")
            If Not tFmsNodes Is Nothing Then
                For Each s As String In m_ListOfDWFNames
                    ' Looks for a project whose dwf path contains "\" followed by the name; only a
                    ' single value is read, so with several matches just one of them is used.
                    Dim tpfad As String = m_ds.GetValue("Select isnull(dwf,'') from fmsproject where dwf like '%\' + @dwf + '%'", m_ds.GetNewParameter("@dwf", s))
                    Dim dr As DataRow = tDTDWFFiles.NewRow
                    dr.Item("Sel") = True
                    dr.Item("dwfname") = s
                    ' Without a database hit, every FMS tree node is searched for DWF paths ending
                    ' in this name.
                    If tpfad = String.Empty Then

                        Dim lstDWF As New List(Of String)

                        For Each tNode As TreeNode In tFmsNodes
                            SearchTreeNodes(tNode, s, lstDWF)
                        Next
                        If lstDWF.Count > 0 Then
                            dr.Item("dwfvorh") = "Nein"
                            dr.Item("ziel") = ""
                            ' The first candidate in tree order whose file, or at least whose
                            ' folder, exists gives the target folder; e.g. "D:\Plans\x.dwf"
                            ' proposes "D:\Plans".
                            For Each pfad As String In lstDWF
                                If IO.File.Exists(pfad) Then
                                    dr.Item("dwfvorh") = "Ja"
                                    dr.Item("ziel") = IO.Path.GetDirectoryName(pfad)
                                    Exit For
                                ElseIf IO.Directory.Exists(IO.Path.GetDirectoryName(pfad)) Then
                                    dr.Item("dwfvorh") = "Ja"
                                    dr.Item("ziel") = IO.Path.GetDirectoryName(pfad)
                                    Exit For
                                End If
                            Next

                        Else
                            dr.Item("dwfvorh") = "Nein"
                            dr.Item("ziel") = ""
                        End If
                    Else
                        ' The same rule applies to the database path: an existing file or an
                        ' existing folder both count as "Ja".
                        If IO.File.Exists(tpfad) Then
                            dr.Item("dwfvorh") = "Ja"
                            dr.Item("ziel") = IO.Path.GetDirectoryName(tpfad)
                        ElseIf IO.Directory.Exists(IO.Path.GetDirectoryName(tpfad)) Then
                            dr.Item("dwfvorh") = "Ja"
                            dr.Item("ziel") = IO.Path.GetDirectoryName(tpfad)
                        Else
                            dr.Item("dwfvorh") = "Nein"
                            dr.Item("ziel") = ""
                        End If
                    End If

                    tDTDWFFiles.Rows.Add(dr)
                Next
                dgdwf.DataSource = tDTDWFFiles
            Else
                MsgBox("Fehler beim Auslesen aus dem FMS-Baum" & vbNewLine & "Bitte kontrollieren Sie ob das Modul(FMS-Baum) geöffnet ist", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler bei der Ausgabe DWF" & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Fills the DWG grid from the semicolon-separated DWGFilesRel list in Exportinfo.xml. For each
    ''' relative name it looks for open rows (end_date null) in the area, point and drawing
    ''' reference tables whose dwg_name matches. The first path found becomes the target suggestion,
    ''' and the row is flagged for whether the drawing is known and whether its folder exists below
    ''' the customer DWG path. An empty list leaves the grid unchanged.
    ''' </summary>
    Private Sub DWGAusgabe(dsExportinfo As DataSet)
        Try
            Dim txtDWGFilesRel As String = dsExportinfo.Tables(0).Rows(0)("DWGFilesRel")
            If Not txtDWGFilesRel = String.Empty Then
                ' The trailing separator is trimmed so Split yields no empty last entry; e.g.
                ' "sub\a.dwg;b.dwg;" gives "sub\a.dwg" and "b.dwg".
                txtDWGFilesRel = txtDWGFilesRel.TrimEnd(";")
                Dim dwgFiles() As String = txtDWGFilesRel.Split(";")
                Dim tDTDWGFiles As New DataTable
                tDTDWGFiles.Columns.Add("dwgname")
                tDTDWGFiles.Columns.Add("pfadvorh")
                tDTDWGFiles.Columns.Add("dwgvorh")
                tDTDWGFiles.Columns.Add("dwgZielVorschlag")
                tDTDWGFiles.Columns.Add("DWGZiel")
                tDTDWGFiles.Columns.Add("chk")
                tDTDWGFiles.Columns.Add("uebernehmen")
                'Liste der DWGFiles
                For Each s As String In dwgFiles
                    Dim dr As DataRow = tDTDWGFiles.NewRow
                    dr.Item("dwgname") = s

                    Dim Dwgnam() As String = s.Split("\")
                    Dim tFilenamedwg As String = Dwgnam(Dwgnam.Length() - 1)
                    'test komplette pfad(mit datei+endung)
                    Dim txtSQL As String = "select  distinct  dwg_name from t_items_area where dwg_name like '%\" & s.Replace("'", "''") & "' and end_date is null"
                    Dim tarea As DataTable = m_ds.RunQuery(txtSQL)
                    'Wenn nicht richtig werden alle Dateien gesucht die richtigen NICHT!!!
                    '(Name = Name richtig wird kontrolliert in ImportRKVdaten)
                    If tarea.Rows.Count = 0 Then
                        ' The fallback accepts any dwg_name containing "\" plus the bare file
                        ' name, so it can also match other folders or longer names.
                        txtSQL = "select distinct dwg_name from t_items_area where dwg_name like '%\" & tFilenamedwg.Replace("'", "''") & "%' and end_date is null"
                        tarea = m_ds.RunQuery(txtSQL)
                    End If
                    ' Unlike the first area query, the point and reference queries allow further
                    ' characters after the relative name.
                    txtSQL = "select  distinct dwg_name from t_items_point where dwg_name like '%\" & s.Replace("'", "''") & "%' and end_date is null"
                    Dim tpoint As DataTable = m_ds.RunQuery(txtSQL)
                    If tpoint.Rows.Count = 0 Then
                        txtSQL = "select  distinct dwg_name from t_items_point where dwg_name like '%\" & tFilenamedwg.Replace("'", "''") & "%' and end_date is null"
                        tpoint = m_ds.RunQuery(txtSQL)
                    End If
                    txtSQL = "select distinct  dwg_name  from rkv.T_ITEMS_DRAWING_REF where dwg_name like '%\" & s.Replace("'", "''") & "%' and end_date is null"

                    Dim tref As DataTable = m_ds.RunQuery(txtSQL)
                    If tref.Rows.Count = 0 Then
                        txtSQL = "select distinct  dwg_name  from rkv.T_ITEMS_DRAWING_REF where dwg_name like '%\" & tFilenamedwg.Replace("'", "''") & "%' and end_date is null"
                        tref = m_ds.RunQuery(txtSQL)
                    End If
                    'in diesen Tabellen sind die pfade komplett enthalten
                    If tarea.Rows.Count > 0 OrElse tpoint.Rows.Count > 0 OrElse tref.Rows.Count > 0 Then
                        dr.Item("dwgvorh") = "Ja"
                        If tarea.Rows.Count > 0 Then
                            dr.Item("dwgZielVorschlag") = tarea.Rows(0).Item("dwg_name")
                        ElseIf tpoint.Rows.Count > 0 Then
                            dr.Item("dwgZielVorschlag") = tpoint.Rows(0).Item("dwg_name")
                        ElseIf tref.Rows.Count > 0 Then
                            dr.Item("dwgZielVorschlag") = tref.Rows(0).Item("dwg_name")
                        End If
                        If System.IO.Directory.Exists(Path.GetDirectoryName(Path.Combine(m_DWGPfad, s))) Then
                            dr.Item("pfadvorh") = "Ja"
                        Else
                            dr.Item("pfadvorh") = "Nein"

                        End If
                    Else
                        dr.Item("dwgvorh") = "Nein"
                        dr.Item("pfadvorh") = "Nein"
                        ' For an unknown drawing the suggestion is m_DWGPfad directly followed by
                        ' the relative name, so a separator appears between them only if
                        ' CustomerDWGPath ends with one.
                        dr.Item("dwgZielVorschlag") = m_DWGPfad & s
                    End If
                    tDTDWGFiles.Rows.Add(dr)
                Next
                dgdwg.DataSource = tDTDWGFiles
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler bei der Ausgabe DWF" & ex.Message, ex)
        End Try
    End Sub

#End Region
#Region "Suche in temporäre Verzeichnisse"
    ''' <summary>
    ''' Returns True only when the entry resolves to a path below baseFolder. The base is normalized
    ''' to exactly one trailing separator, so a sibling "...\abcd" does not count as inside
    ''' "...\abc". GetFullPath resolves ".." segments, so "..\x.txt" is rejected, and the comparison
    ''' ignores case.
    ''' </summary>
    Private Function IsInsideFolder(ByVal baseFolder As String, ByVal entryName As String) As Boolean
        Dim tBase As String = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim tTarget As String = Path.GetFullPath(Path.Combine(baseFolder, entryName))
        Return tTarget.StartsWith(tBase, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Recursively adds the bare name of each file whose extension is exactly ".dwf" to
    ''' m_ListOfDWFNames; the comparison is case-sensitive, so ".DWF" files are not listed. A
    ''' failure in one folder is logged and ends the scan of that folder and its subfolders only.
    ''' </summary>
    Private Sub DirSearch(ByVal dirinfo As System.IO.DirectoryInfo)
        Try
            Dim files As System.IO.FileInfo() = dirinfo.GetFiles()
            Dim fi As System.IO.FileInfo
            For Each fi In files
                If fi.Extension = ".dwf" Then
                    m_ListOfDWFNames.Add(fi.Name)
                End If
            Next fi
            Dim dir As System.IO.DirectoryInfo
            For Each dir In dirinfo.GetDirectories()
                DirSearch(dir)
            Next dir
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(FRKVImport), "Fehler beim Durchsuchen der Verzeichnisse", ex)

        End Try
    End Sub

#End Region
#Region "Baumstruktur-Untersuchung"
    ''' <summary>
    ''' Depth-first search below node, without checking node itself. It appends the DWFFile of every
    ''' cFMSTreeNode that ends in "\" plus the name, compared in lower case, and recursion continues
    ''' into child nodes of any type.
    ''' </summary>
    Private Sub SearchTreeNodes(ByVal node As TreeNode, ByVal dwfname As String, ByVal foundDwfs As List(Of String))
        For Each childNode As TreeNode In node.Nodes
            If TypeOf childNode Is TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode Then
                Dim tNode As TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode = DirectCast(childNode, TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode)
                Dim tNodeDWF As String = tNode.DWFFile
                If tNodeDWF.ToLower Like "*\" & dwfname.ToLower Then
                    foundDwfs.Add(tNodeDWF)
                End If
            End If

            SearchTreeNodes(childNode, dwfname, foundDwfs)
        Next
    End Sub
#End Region
#Region "Schließen"
    ''' <summary>
    ''' Deletes the extracted temp folder before closing.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        LoeschenTempFiles()
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' A click on a row's "..." button writes the chosen folder into that row's "colZiel"; any
    ''' error is ignored.
    ''' </summary>
    Private Sub dgdwf_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgdwf.CellContentClick
        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If dgdwf.Columns(e.ColumnIndex).Name = "cmdZuw" Then
                    Dim fb As New FolderBrowserDialog
                    If fb.ShowDialog() = DialogResult.OK Then dgdwf.Rows(e.RowIndex).Cells("colZiel").Value = fb.SelectedPath
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Selects the right-clicked row, because the context menu handlers act on SelectedRows(0).
    ''' </summary>
    Private Sub dgdwf_CellContextMenuStripNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles dgdwf.CellContextMenuStripNeeded
        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                dgdwf.Rows(e.RowIndex).Selected = True

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' After confirmation, copies the selected row's target folder into every row; with no selected
    ''' row, SelectedRows.Item(0) throws and the error is shown.
    ''' </summary>
    Private Sub cmsAlleGleich_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsAlleGleich.Click
        Try
            If MsgBox("Alle Zielordner werden auf " & vbNewLine & dgdwf.SelectedRows.Item(0).Cells("colZiel").Value & vbNewLine & "gesetzt", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim tVal As String = dgdwf.SelectedRows.Item(0).Cells("colZiel").Value

                For Each dg As DataGridViewRow In dgdwf.Rows
                    dg.Cells("colZiel").Value = tVal
                Next
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler " & ex.Message, ex)
        End Try

    End Sub
    Private Sub dgdwg_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgdwg.CellContentClick
        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If dgdwg.Columns(e.ColumnIndex).Name = "cmdDWGZuw" Then
                    Dim fb As New FolderBrowserDialog
                    If fb.ShowDialog() = DialogResult.OK Then dgdwg.Rows(e.RowIndex).Cells("colZiel").Value = fb.SelectedPath
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same row selection for the DWG grid's context menu.
    ''' </summary>
    Private Sub dgdwg_CellContextMenuStripNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles dgdwg.CellContextMenuStripNeeded
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            dgdwg.Rows(e.RowIndex).Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Same as cmsAlleGleich_Click, applied to the DWG grid.
    ''' </summary>
    Private Sub cmsDWGAuswahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsDWGAuswahl.Click
        Try
            If MsgBox("Alle Zielordner werden auf " & vbNewLine & dgdwg.SelectedRows.Item(0).Cells("colZiel").Value & vbNewLine & "gesetzt", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim tVal As String = dgdwg.SelectedRows.Item(0).Cells("colZiel").Value

                For Each dg As DataGridViewRow In dgdwg.Rows
                    dg.Cells("colZiel").Value = tVal
                Next
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Like cmsAlleGleich_Click, but only for rows whose "colCHK" is checked; a DBNull checkbox
    ''' counts as unchecked.
    ''' </summary>
    Private Sub cmnuChkSelektierte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuChkSelektierte.Click
        Try
            If MsgBox("Die Selektierten (Checkbox) werden auf " & vbNewLine & dgdwf.SelectedRows.Item(0).Cells("colZiel").Value & vbNewLine & "gesetzt", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim tVal As String = dgdwf.SelectedRows.Item(0).Cells("colZiel").Value

                For Each dg As DataGridViewRow In dgdwf.Rows
                    If (IIf(dg.Cells("colCHK").Value Is DBNull.Value, False, dg.Cells("colCHK").Value)) = True Then
                        dg.Cells("colZiel").Value = tVal
                    End If
                Next
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FRKVImport), "Fehler " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Marks every DWG row for import.
    ''' </summary>
    Private Sub cmnuAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAlle.Click
        For Each dgr As DataGridViewRow In dgdwg.Rows
            dgr.Cells("colUebernahme").Value = True
        Next

    End Sub
    Private Sub cmnuKeine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuKeine.Click
        For Each dgr As DataGridViewRow In dgdwg.Rows
            dgr.Cells("colUebernahme").Value = False
        Next
    End Sub
    ''' <summary>
    ''' Makes every DWG row use the folder of its suggested path instead of "colZiel" during import.
    ''' </summary>
    Private Sub cmnuAlleOrdner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAlleOrdner.Click
        For Each dgr As DataGridViewRow In dgdwg.Rows
            dgr.Cells("colChk").Value = True
        Next

    End Sub
    Private Sub cmnuKeineSelektierenOrdner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuKeineSelektierenOrdner.Click
        For Each dgr As DataGridViewRow In dgdwg.Rows
            dgr.Cells("colChk").Value = False
        Next
    End Sub
End Class
