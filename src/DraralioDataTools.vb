' A maintenance plug-in control that, on load, binds to the project's data source, adds a header,
' sets up its container form and then fills version combos, cost combos, a department grid and
' module lists. Three security policies read in the constructor decide what is shown and enabled:
' the plug-in's own policy gates reading, the occupancy policy gates the department grid and the
' update button, and the cost policy gates the cost combos. Load needs the data source set before
' any query, and InitializeControlState before the fills. The update button tracks both version
' combos and the occupancy write right.
Imports TORTERIO.Utilites
Imports Secure.Interface
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports TORTERIO.Modules.SELDELOR_BRABELIX
Imports TORTERIO.Utilites.Helper


Imports TORTERIO.BLL
Imports System.ComponentModel

<PlugInInfo("Datenwartung", True, "Verschiedenste Datenwartungen und Aufgaben.", False, "", True), _
 SecurityInfo("Datenwartung")> _
Partial Public Class DraralioDataTools
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    ''' <summary>
    ''' Set in Load from the project settings and used by every query method, so it is Nothing until
    ''' Load has run.
    ''' </summary>
    Private m_ds As TORTERIODataSource
    Private m_PluginManager As PlugInManager
    Private m_SecPolicy As Secure.Interface.ISecurityPolicy
    Private m_SecPolicyBelegung As Secure.Interface.ISecurityPolicy
    Private m_SecPolicyKosten As Secure.Interface.ISecurityPolicy
    ''' <summary>
    ''' Stays 0 when the security provider has no current user.
    ''' </summary>
    Private m_UID As Integer
    Private m_dt As DataTable
    Private m_DockContentHandler As WeifenLuo.WinFormsUI.Docking.DockContent
    Public Const ProvidedName As String = "Datenwartung"

    Private m_dt_ordner As DataTable = New DataTable
    Private m_CatDir As String = ""

    ''' <summary>
    ''' Value for Alt+X keys
    ''' </summary>
    Private Const Alt_X As Integer = Keys.Alt Or Keys.X

    Private m_RkvImportRegisterd As Boolean = False

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Each policy is fetched once here; ApplyRights and the branching in Load read these
        ' cached objects later.
        m_SecPolicy = TORTERIO.PlugInLib.PlugInManager.Instance.SecurityProvider.GetInheritedSecPolicy(ProvidedName)
        m_SecPolicyBelegung = TORTERIO.PlugInLib.PlugInManager.Instance.SecurityProvider.GetInheritedSecPolicy("Belegungsmanagement")
        m_SecPolicyKosten = TORTERIO.PlugInLib.PlugInManager.Instance.SecurityProvider.GetInheritedSecPolicy("Kostenstellen_Versionsverwaltung")

        Me.dgAbteilungen.AutoGenerateColumns = False

        If TORTERIO.PlugInLib.PlugInManager.Instance.SecurityProvider.CurrentUser Is Nothing = False Then
            m_UID = TORTERIO.PlugInLib.PlugInManager.Instance.SecurityProvider.CurrentUser.ID
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Im ControlPargeval werden Einstellungen gemacht, die Unabhängig von Rechten und ähnlichem passieren müssen
    Private Sub InitializeControlState()
        Me.SuspendLayout()

        Me.BackColor = Color.White
        ContainerFormMenu.Visible = False

        'damit inhalt in die Maximixerte größe passt
        ContainerForm.MinimumSize = New Size(Me.MinimumSize.Width + 10, Me.MinimumSize.Height + 30)
        ContainerForm.Icon = System.Drawing.Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)

        'Rechte
        Dim oPolicy As ISecurityPolicy = PlugInManager.Instance.SecurityProvider.GetInheritedSecPolicy(ProvidedName)

        ' Enabled for one fixed account name, compared upper-cased on both sides so case does not
        ' matter, or for any user whose group level is 90 or lower; for example, level 90 enables
        ' the button and level 91 does not.
        cmdRKVCleanUp.Enabled = (TORTERIO.Utilites.Info.UserName.ToUpper = ("SELDELOR-BRABELIX\" & "u00000001").ToUpper Or oPolicy.GroupLevel <= 90)

        Me.ResumeLayout(True)

        ' Every call of InitializeControlState ends by running RKVViewImport.
        RKVViewImport()
    End Sub

    Private Sub DraralioDataTools_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' Every step below runs inside one Try. An exception skips all remaining steps; the
            ' handler shows it and applies the rights.
            m_ds = XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)
            m_PluginManager = PlugInManager
            LoadHeader()

            'Wichtig muss als erstes passieren
            InitializeControlState()

            FillVersionCombo()

            ' A cost group level of 500 fills the cost combos, while 501 skips them and leaves
            ' them empty.
            If m_SecPolicyKosten.GroupLevel <= 500 Then
                FillKostenCombos()
            End If


            ' An occupancy group level of 100 fills the department grid, while 101 hides its panel
            ' without loading any rows.
            If m_SecPolicyBelegung.GroupLevel > 100 Then
                panelAbt.Visible = False
            Else
                fillDgAbt()
            End If

            ' Runs after the fills, so without read rights the whole control is disabled even
            ' though its lists are already loaded.
            ApplyRights()
            Me.dgAnzeigetexte.AutoGenerateColumns = False
            LoadStrukturModulnamen()
            LoadComboModule()


            LoadKarteireiterOrdner()
            Tabcontrol.Focus()
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Laden " & ex.Message, ex)
            ' Cleanup stays off, as its right was not worked out.
            cmdRKVCleanUp.Enabled = False
            ApplyRights()
        End Try


    End Sub

    Private Sub ApplyRights()
        Me.Enabled = m_SecPolicy.AllowRead
    End Sub

    Private Sub LoadHeader()
        Dim oHeader As New PlugInLib.ucHeader()
        Me.panTop.Controls.Add(oHeader)
        oHeader.Title = ProvidedName
        oHeader.ShowReports = False
        oHeader.ShowHelp = False
        oHeader.Dock = DockStyle.Fill
    End Sub

    Private Sub FillVersionCombo()
        Try
            m_ds.OpenConnection()
            'Füllen des Comboboxen für die Version
            Dim dt As DataTable = m_ds.RunQuery("select VERSION AS ID,[NAME] + CASE WHEN BESTAND <> 0 THEN ' (Bestand)' ELSE '' END AS [NAME] FROM T_FM_VERSION WHERE BER_ID=1 AND RKV_ID='000014'")
            Dim row As DataRow = dt.NewRow

            ' The placeholder row with ID -1 sits at index 0, so the combo opens on the prompt.
            ' The selection handler treats -1 as no choice.
            row("ID") = -1
            row("Name") = "Bitte wählen..."

            dt.Rows.InsertAt(row, 0)

            cmbGVersion.ValueMember = "ID"
            cmbGVersion.DisplayMember = "NAME"
            ' The first combo is bound to a copy, and the dt variable is then reused for the
            ' second query.
            cmbGVersion.DataSource = dt.Copy

            '-------------------------------BHLL----------------------------------------------------
            dt = m_ds.RunQuery("select VERSION AS ID,[NAME] + CASE WHEN BESTAND <> 0 THEN ' (Bestand)' ELSE '' END AS [NAME] FROM T_FM_VERSION WHERE BER_ID=1 AND RKV_ID='000004'")
            row = dt.NewRow

            row("ID") = -1
            row("Name") = "Bitte wählen..."

            dt.Rows.InsertAt(row, 0)


            cmbGVersionBHLL.ValueMember = "ID"
            cmbGVersionBHLL.DisplayMember = "NAME"
            cmbGVersionBHLL.DataSource = dt

            ' The connection is closed on success and in the handler. After a failure, shown by the
            ' handler, one or both combos may stay unbound.
            m_ds.CloseConnection()
        Catch ex As Exception
            If m_ds IsNot Nothing Then
                m_ds.CloseConnection()
            End If
            TORTERIO.LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Laden der Versionen " & ex.Message, ex)

        End Try

    End Sub

    Private Sub cmbGVersion_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGVersion.SelectedValueChanged, cmbGVersionBHLL.SelectedValueChanged
        ' One handler serves both combos, so a change in either re-checks the button. For example,
        ' with a version chosen in cmbGVersion but cmbGVersionBHLL still on -1, the button stays
        ' disabled, as it also does without write rights in the occupancy policy.
        btUpdateInfoterminal.Enabled = cmbGVersion.SelectedValue <> -1 _
        And cmbGVersionBHLL.SelectedValue <> -1 _
        And m_SecPolicyBelegung.AllowWrite
    End Sub

End Class
