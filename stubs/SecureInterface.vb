' Stand-in for the platform's security interface (Secure.Interface): the rights that a user's group
' has in one module, and the attribute that names the module a plug-in's rights are kept under.
Namespace Secure.[Interface]

    Public Interface ISecurityPolicy
        ''' <summary>Lower levels grant more.</summary>
        ReadOnly Property GroupLevel As Integer
        ReadOnly Property AllowRead As Boolean
        ReadOnly Property AllowWrite As Boolean
    End Interface

    <AttributeUsage(AttributeTargets.Class)>
    Public Class SecurityInfoAttribute
        Inherits Attribute

        Public ReadOnly Property ModuleName As String

        Public Sub New(moduleName As String)
            Me.ModuleName = moduleName
        End Sub
    End Class

End Namespace
