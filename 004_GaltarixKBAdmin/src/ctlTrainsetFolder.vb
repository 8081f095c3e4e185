Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

''' <summary>
''' The training-folder view of the main window: the documents of one training folder with their
''' viewer. The main window shows it when a training folder is checked in the knowledge-base
''' explorer group, and drives it as document viewer, document folder and refresh target. The
''' listing, viewer and document jobs come with the training-set work.
''' </summary>
Public Class ctlTrainsetFolder
    Inherits System.Windows.Forms.UserControl
    Implements IDocViewer, IDocFolder, IRefresh

    Public Enum eViewerMode
        ViewerModeRight
        ViewerModeBottom
        ViewerModeOff
    End Enum

#Region "Variables"
    Private m_oProject As CscProject
    Private m_oKBExBar As ctlKnowledgeBaseExBarCtrl
    Private m_sTrainingFolder As String = ""
    Private m_eDisplayMode As eDisplayMode
    Private m_eViewerMode As eViewerMode = eViewerMode.ViewerModeRight
#End Region

#Region "public"
    Public Event DocumentCountChanged(ByVal TrainingFolder As String, ByVal DocCount As Integer)
    Public Event MoveSelectedDocuments(ByVal Documents() As String, ByVal TargetFolder As String)
    Public Event OnSetStatusInfo(ByVal sInfo As String)
    Public Event OnEditDocument(ByVal oXDC As Galtarix.Cascade.XDoc.CscXDocument, ByRef EditResult As dlgEditDocument.eEditResult)
    Public Event DisplayModeChanged(ByVal NewDisplayMode As eDisplayMode) Implements IDocViewer.DisplayModeChanged
    Public Event PageNrChanged(ByVal PageNr As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean, ByVal AllowFirst As Boolean, ByVal AllowLast As Boolean) Implements IDocViewer.PageNrChanged
    Public Event CurrentDocumentChanged(ByVal DocIndex As Integer, ByVal bPrevEnabled As Boolean, ByVal bNextEnabled As Boolean) Implements IDocFolder.CurrentDocumentChanged

    Public Sub InitializeControlItems(ByVal oKBExBar As ctlKnowledgeBaseExBarCtrl)
        m_oKBExBar = oKBExBar
    End Sub

    Public Sub DisplayTrainingFolder(ByVal oProject As CscProject, ByVal sTrainingFolder As String)
        m_oProject = oProject
        m_sTrainingFolder = sTrainingFolder
    End Sub

    Public ReadOnly Property TrainingFolder() As String
        Get
            Return m_sTrainingFolder
        End Get
    End Property

    Public ReadOnly Property HaveCurrentDocument() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Sub OnEditCurrentDocument()
    End Sub

    Public Sub OnMoveCurrentDocument()
    End Sub

    Public Sub OnDeleteCurrentDocument()
    End Sub

    Public Sub SetViewerRight()
        m_eViewerMode = eViewerMode.ViewerModeRight
    End Sub

    Public Sub SetViewerBottom()
        m_eViewerMode = eViewerMode.ViewerModeBottom
    End Sub

    Public Sub SetViewerOff()
        m_eViewerMode = eViewerMode.ViewerModeOff
    End Sub

    Public Function GetViewerMode() As eViewerMode
        Return m_eViewerMode
    End Function

    Public Shadows Sub Refresh() Implements IRefresh.Refresh
    End Sub
#End Region

#Region "IDocViewer"
    Public Property DisplayMode() As eDisplayMode Implements IDocViewer.DisplayMode
        Get
            Return m_eDisplayMode
        End Get
        Set(ByVal Value As eDisplayMode)
            m_eDisplayMode = Value
        End Set
    End Property

    Public Function GetCurrentPage() As Integer Implements IDocViewer.GetCurrentPage
        Return 0
    End Function

    Public Function GetPageCount() As Integer Implements IDocViewer.GetPageCount
        Return 0
    End Function

    Public Sub GotoNextPage() Implements IDocViewer.GotoNextPage
    End Sub

    Public Sub GotoPrevPage() Implements IDocViewer.GotoPrevPage
    End Sub

    Public Sub ZoomIn() Implements IDocViewer.ZoomIn
    End Sub

    Public Sub ZoomOut() Implements IDocViewer.ZoomOut
    End Sub

    Public Sub SetBestFit() Implements IDocViewer.SetBestFit
    End Sub
#End Region

#Region "IDocFolder"
    Public Function GetCurrentDocNode() As CscDocNode Implements IDocFolder.GetCurrentDocNode
        Return Nothing
    End Function

    Public Function GetCurrentDocIndex() As Integer Implements IDocFolder.GetCurrentDocIndex
        Return -1
    End Function

    Public Function GetDocCount() As Integer Implements IDocFolder.GetDocCount
        Return 0
    End Function

    Public Sub GotoNextDoc() Implements IDocFolder.GotoNextDoc
    End Sub

    Public Sub GotoPrevDoc() Implements IDocFolder.GotoPrevDoc
    End Sub

    Public Function GetCurrentXDocFilename() As String Implements IDocFolder.GetCurrentXDocFilename
        Return ""
    End Function
#End Region

End Class
