Imports TORTERIO.XMLStructure
Imports System.ComponentModel
Imports System
Imports System.Windows.Forms
Imports WeifenLuo.WinFormsUI.Docking
Imports Ionic.Zip.ZipFile
Imports Ionic.Zip

Public Class FProjectTrans
    ''' <summary>
    ''' Assigned only in the constructor.
    ''' </summary>
    Private m_datasource As TORTERIODataSource

    ''' <summary>
    ''' Stores ds as given, after InitializeComponent, without checking it for Nothing.
    ''' </summary>
    Public Sub New(ByVal ds As TORTERIODataSource)
        MyBase.New

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_datasource = ds
    End Sub

    Private Sub FProjectTrans_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


End Class
