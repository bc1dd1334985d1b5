' The example host: the shortest program that does the platform's part for the plug-in (a stand-in
' for the platform's host program). It signs in a user, gives the active project its data source,
' registers its main menu as the RKV view's menu, puts the plug-in into its window and runs it.
Imports System.Configuration
Imports System.Globalization
Imports System.Threading
Imports TORTERIO.PlugInLib
Imports TORTERIO.PlugInLib.Infrastructure
Imports TORTERIO.XMLStructure

Public Module Host

    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Dim s = ConfigurationManager.AppSettings
        Dim policy As New SecurityPolicy With {.GroupLevel = CInt(s("GroupLevel")), .AllowRead = CBool(s("AllowRead")), .AllowWrite = CBool(s("AllowWrite"))}
        Application.Run(Start(s("DataSource"), s("ConnectionString"), New User With {.ID = CInt(s("UserID")), .Name = s("UserName")}, policy))
    End Sub

    ''' <summary>Sets up the platform's part and returns the window that holds the plug-in.</summary>
    Public Function Start(dataSourceName As String, connectionString As String, user As User, policy As SecurityPolicy) As Form
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-AT")
        Dim manager As New PlugInManager
        manager.SecurityProvider.CurrentUser = user
        manager.SecurityProvider.DefaultPolicy = policy
        PlugInManager.Instance = manager
        XMLProject.ActiveProject = New XMLProject
        XMLProject.ActiveProject.DataSources(dataSourceName) = New TORTERIODataSource(connectionString)

        Dim frm As New Form With {.Text = "RKV View", .Size = New Size(1000, 760)}
        Dim mnsMain As New MenuStrip With {.Name = "mnsMain"}
        Dim mnuDatei As New ToolStripMenuItem("Datei")
        mnuDatei.DropDownItems.Add(New ToolStripSeparator With {.Name = "tssFirstSpliiter"})
        mnuDatei.DropDownItems.Add("Beenden", Nothing, Sub() frm.Close())
        mnsMain.Items.Add(mnuDatei)
        manager.ExtensionPoints(ExtensionPoints.RKVView_MainMenu) = mnsMain

        Dim plugIn As New GarlaRen.DraralioDataTools With {.Dock = DockStyle.Fill}
        Dim mnsPlugIn As New MenuStrip
        plugIn.ContainerForm = frm
        plugIn.ContainerFormMenu = mnsPlugIn
        frm.Controls.Add(plugIn)
        frm.Controls.Add(mnsPlugIn)
        frm.Controls.Add(mnsMain)
        frm.MainMenuStrip = mnsMain
        Return frm
    End Function

End Module
