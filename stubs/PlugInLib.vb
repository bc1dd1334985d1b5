' Stand-in for the platform's plug-in library (TORTERIO.PlugInLib): the plug-in manager with the
' signed-in user, the security policies and the extension points that the host registers, the base
' class of a plug-in's control, its header, and the FMS tree that the platform answers queries with.
Imports Secure.[Interface]
Imports TORTERIO.XMLStructure

Namespace TORTERIO.PlugInLib

    <AttributeUsage(AttributeTargets.Class)>
    Public Class PlugInInfoAttribute
        Inherits Attribute

        Public ReadOnly Property Name As String
        Public ReadOnly Property Description As String

        Public Sub New(name As String, visible As Boolean, description As String, singleInstance As Boolean, helpFile As String, showInMenu As Boolean)
            Me.Name = name
            Me.Description = description
        End Sub
    End Class

    Public Class PlugInManager
        Public Shared Property Instance As PlugInManager
        ''' <summary>The platform's folder of application data (templates and the like).</summary>
        Public Shared Property AppDataPath As String = IO.Path.GetTempPath()

        Public Property SecurityProvider As New SecurityProvider
        ''' <summary>What the host program offers plug-ins to extend, by name (see Infrastructure.ExtensionPoints).</summary>
        Public ReadOnly Property ExtensionPoints As New Dictionary(Of String, Object)

        ''' <summary>
        ''' Answers what other modules know. ("nodes", "FMS Baum") gives the root nodes of the FMS tree,
        ''' built from fmsproject of the active project's data source: each node under the one whose
        ''' rkv_key is the longest "-" prefix of its own, floors (classid 4) with the image key "gesch".
        ''' </summary>
        Public Function QueryInformation(what As String, moduleName As String, caller As String) As Object
            If what <> "nodes" OrElse moduleName <> "FMS Baum" Then Return Nothing
            Dim ds As TORTERIODataSource = XMLProject.ActiveProject.DataSources.Values.First()
            Dim tbl As DataTable = ds.RunQuery("select rkv_key, name, classid, dwf from fmsproject order by len(rkv_key), rkv_key")
            Dim nodes As New Dictionary(Of String, TreeNode)
            Dim roots As New ArrayList
            For Each row As DataRow In tbl.Rows
                Dim key As String = row("rkv_key").ToString
                Dim node As New BLL.FmsTreeNodes.cFMSTreeNode With {
                    .Name = key, .Text = row("name").ToString, .DWFFile = row("dwf").ToString,
                    .ImageKey = If(row("classid").ToString = "4", "gesch", "")}
                Dim parentKey As String = key
                Do
                    Dim cut As Integer = parentKey.LastIndexOf("-"c)
                    parentKey = If(cut > 0, parentKey.Substring(0, cut), "")
                Loop Until parentKey = "" OrElse nodes.ContainsKey(parentKey)
                If parentKey = "" Then roots.Add(node) Else nodes(parentKey).Nodes.Add(node)
                nodes(key) = node
            Next
            Return roots
        End Function
    End Class

    Public Class SecurityProvider
        Public Property CurrentUser As User
        ''' <summary>The policies of the current user's group, by module name.</summary>
        Public ReadOnly Property Policies As New Dictionary(Of String, SecurityPolicy)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>What a module without a policy of its own inherits.</summary>
        Public Property DefaultPolicy As New SecurityPolicy

        Public Function GetInheritedSecPolicy(moduleName As String) As ISecurityPolicy
            Dim policy As SecurityPolicy = Nothing
            Return If(Policies.TryGetValue(moduleName, policy), policy, DefaultPolicy)
        End Function
    End Class

    Public Class SecurityPolicy
        Implements ISecurityPolicy

        Public Property GroupLevel As Integer = 1000 Implements ISecurityPolicy.GroupLevel
        Public Property AllowRead As Boolean Implements ISecurityPolicy.AllowRead
        Public Property AllowWrite As Boolean Implements ISecurityPolicy.AllowWrite
    End Class

    Public Class User
        Public Property ID As Integer
        Public Property Name As String
    End Class

    ''' <summary>A plug-in's control; the host puts it into its container form.</summary>
    Public Class AbstractPlugInUC
        Inherits UserControl

        Public Property ContainerForm As Form
        Public Property ContainerFormMenu As MenuStrip

        Public ReadOnly Property PlugInManager As PlugInManager
            Get
                Return Global.TORTERIO.PlugInLib.PlugInManager.Instance
            End Get
        End Property
    End Class

    ''' <summary>The title bar that plug-ins show at their top.</summary>
    Public Class ucHeader
        Inherits UserControl

        Private ReadOnly m_Title As New Label With {.Dock = DockStyle.Fill, .Font = New Font("Arial", 14, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleLeft}

        Public Sub New()
            Controls.Add(m_Title)
        End Sub

        Public Property Title As String
            Get
                Return m_Title.Text
            End Get
            Set(value As String)
                m_Title.Text = value
            End Set
        End Property

        Public Property ShowReports As Boolean
        Public Property ShowHelp As Boolean
    End Class

End Namespace

Namespace TORTERIO.PlugInLib.Infrastructure
    Public Class ExtensionPoints
        Public Const RKVView_MainMenu As String = "RKVView_MainMenu"
    End Class
End Namespace
