Imports System.Reflection
Imports System.Threading
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test bodies on one UI thread, starts the plug-in as the example host does against a freshly
''' emptied database, and plays the user: clicks, answers message boxes, acts on windows that open.
''' </summary>
Public Module TestHost
    Public ReadOnly ConnectionString As String = "Host=localhost;Port=" & If(Environment.GetEnvironmentVariable("PGPORT"), "5432") & ";Database=rkv;Username=postgres"

    Private s_Invoker As Control
    Private ReadOnly s_Answers As New Queue(Of DialogResult)
    Private ReadOnly s_OnOpen As New Dictionary(Of String, Action(Of Form))
    Private ReadOnly s_Paths As New Queue(Of String)
    ''' <summary>The texts of the message boxes answered so far in this test.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Runs body on the UI thread, whose message loop keeps answering dialogs.</summary>
    Public Sub Run(body As Action)
        If s_Invoker Is Nothing Then StartUiThread()
        SyncLock s_Answers
            s_Answers.Clear()
            s_OnOpen.Clear()
            s_Paths.Clear()
            Messages.Clear()
        End SyncLock
        Dim failure As Exception = Nothing
        s_Invoker.Invoke(Sub()
                             Try
                                 body()
                             Catch ex As Exception
                                 failure = ex
                             Finally
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                     f.Close()
                                 Next
                             End Try
                         End Sub)
        If s_ActionFailure IsNot Nothing Then failure = s_ActionFailure ' what went wrong in a window comes first
        s_ActionFailure = Nothing
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Sub StartUiThread()
        Dim ready As New ManualResetEventSlim
        Dim t As New Thread(Sub()
                                s_Invoker = New Control
                                s_Invoker.CreateControl()
                                Dim h = s_Invoker.Handle
                                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
                                AddHandler timer.Tick, AddressOf OnTick
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.Wait()
    End Sub

    ''' <summary>Answers the next message boxes, in order; unanswered ones get OK.</summary>
    Public Sub Answer(ParamArray results As DialogResult())
        For Each r In results
            s_Answers.Enqueue(r)
        Next
    End Sub

    ''' <summary>Runs action on the window named name when it opens, then closes it.</summary>
    Public Sub OnOpen(name As String, action As Action(Of Form))
        s_OnOpen(name) = action
    End Sub

    ''' <summary>Answers the next file or folder dialogs, in order, with the given paths.</summary>
    Public Sub Choose(ParamArray paths As String())
        For Each p In paths
            s_Paths.Enqueue(p)
        Next
    End Sub

    Private s_Busy As Boolean
    Private s_ActionFailure As Exception
    Private Sub OnTick(sender As Object, e As EventArgs)
        If s_Busy Then Exit Sub
        s_Busy = True
        Try
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.GetType.Name.Contains("MessageBox") AndAlso f.Visible Then
                    Dim text = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)
                    Messages.Add(CStr(text))
                    f.DialogResult = If(s_Answers.Count > 0, s_Answers.Dequeue, DialogResult.OK)
                ElseIf s_OnOpen.ContainsKey(f.Name) AndAlso f.Visible Then
                    Dim action = s_OnOpen(f.Name)
                    s_OnOpen.Remove(f.Name)
                    ' Run outside this tick: Mono doesn't tick a timer again while its tick runs.
                    s_Invoker.BeginInvoke(Sub()
                                              Try
                                                  action(f)
                                              Catch ex As Exception
                                                  s_ActionFailure = ex
                                              End Try
                                              f.Close()
                                          End Sub)
                ElseIf f.GetType.Name = "DialogForm" AndAlso f.Visible AndAlso s_Paths.Count > 0 Then
                    ' Mono's common dialogs are forms of their own; the dialog is the form's owner.
                    Dim dialog = f.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                    If TypeOf dialog Is FolderBrowserDialog Then
                        DirectCast(dialog, FolderBrowserDialog).SelectedPath = s_Paths.Dequeue
                        f.DialogResult = DialogResult.OK
                    Else
                        Dim fields = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
                        DirectCast(fields("fileNameComboBox"), ComboBox).Text = s_Paths.Dequeue
                        DirectCast(fields("openSaveButton"), Button).PerformClick()
                    End If
                End If
            Next
        Finally
            s_Busy = False
        End Try
    End Sub

    ''' <summary>The data source the tests write their rows with.</summary>
    Public Function Db() As TORTERIODataSource
        Return New TORTERIODataSource(ConnectionString)
    End Function

    ''' <summary>Empties every table of the database.</summary>
    Public Sub EmptyDatabase()
        Dim ds = Db()
        Dim tables = ds.RunQuery("select schemaname || '.' || tablename as t from pg_tables where schemaname in ('dbo','rkv','torterio_dox')")
        If tables.Rows.Count > 0 Then ds.ExcecuteNonQuery("truncate " & String.Join(", ", tables.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("t")))) & " restart identity cascade")
    End Sub

    ''' <summary>Starts the plug-in in the example host's window, as a user with the given rights.</summary>
    Public Function StartPlugIn(Optional groupLevel As Integer = 10, Optional allowRead As Boolean = True, Optional allowWrite As Boolean = True) As Form
        Dim frm = ExampleHost.Host.Start("RKV", ConnectionString, New User With {.ID = 7, .Name = "Test"}, New SecurityPolicy With {.GroupLevel = groupLevel, .AllowRead = allowRead, .AllowWrite = allowWrite})
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>The control named name below root.</summary>
    Public Function Find(Of T As Control)(root As Control, name As String) As T
        Return DirectCast(root.Controls.Find(name, True).Single, T)
    End Function

    ''' <summary>Shows the tab page that holds the button, and clicks it.</summary>
    Public Sub Click(button As Button)
        Dim c As Control = button
        While c IsNot Nothing
            If TypeOf c Is TabPage Then DirectCast(c.Parent, TabControl).SelectedTab = DirectCast(c, TabPage)
            c = c.Parent
        End While
        Application.DoEvents()
        button.PerformClick()
        Application.DoEvents()
    End Sub
End Module
