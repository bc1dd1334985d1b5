' Stand-in for the platform's cloud document service (CloudServices): nobody is signed in unless a
' test sets CurrentUser, and its document dialog, which wants a WPF owner window, can't be shown here.
Namespace CloudServices

    Public Class CloudServices
        Public Shared Property CurrentUser As CloudUser

        Public ReadOnly Property URL As String

        Public Sub New(url As String)
            Me.URL = url
        End Sub

        Public Enum DOC_CAT
            SERVICES_EXPORTROOT
        End Enum

        Public Enum DOC_WID
            PARTNER_DATA_COMMON_EXPORT_RKV
        End Enum
    End Class

    Public Class CloudUser
        Public Property URL As String
        Public Property UserName As String
        Public Property Password As String
    End Class

    Public Class Dialogs
        ''' <summary>The service's document picker; here it answers with the reason it can't be shown.</summary>
        Public Shared Function GetDocumentDialog_SelectHID(service As CloudServices, userName As String, password As String, docCat As CloudServices.DOC_CAT, docWid As CloudServices.DOC_WID, ByRef errorMsg As String, owner As Object) As Global.TORTERIO.BLL.Documents.Document
            errorMsg = "Der Dokumentdialog des Cloud-Dienstes braucht WPF und kann hier nicht angezeigt werden."
            Return Nothing
        End Function
    End Class

End Namespace
