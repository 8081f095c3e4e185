Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

''' <summary>
''' The reference-set view of the main window: the reference document chosen in the reference-set
''' explorer group, with its extraction results. The main window shows it in reference-set mode
''' and drives it as document viewer. The display, extraction and edit jobs come with the
''' reference-set work.
''' </summary>
Public Class ctlReferenceSet
    Inherits System.Windows.Forms.UserControl
    Implements IDocViewer

#Region "Variables"
    Private m_oProject As CscProject
    Private m_oClass As CscClass
    Private m_oReferenceSettings As clsReferenceSettings
    Private m_oRefSetExBar As ctlReferenceSetExBarCtrl
    Private m_oTrainingDialog As ITrainingDialog
    Private m_oXDocument As Galtarix.Cascade.XDoc.CscXDocument
    Private m_eDisplayMode As eDisplayMode
#End Region

#Region "public"
    Public Event OnEditDocument(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByRef EditResult As dlgEditDocument.eEditResult, ByVal EditMode As dlgEditDocument.eEditMode)
    Public Event DisplayModeChanged(ByVal NewDisplayMode As eDisplayMode) Implements IDocViewer.DisplayModeChanged
    Public Event PageNrChanged(ByVal PageNr As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean, ByVal AllowFirst As Boolean, ByVal AllowLast As Boolean) Implements IDocViewer.PageNrChanged

    Public Sub InitializeReferenceSet(ByVal oObserver As Object, ByVal oProject As CscProject, ByVal oClass As CscClass, _
                                      ByVal oReferenceSettings As clsReferenceSettings, ByVal oRefSetExBar As ctlReferenceSetExBarCtrl, _
                                      ByVal oTrainingDialog As ITrainingDialog)
        m_oProject = oProject
        m_oClass = oClass
        m_oReferenceSettings = oReferenceSettings
        m_oRefSetExBar = oRefSetExBar
        m_oTrainingDialog = oTrainingDialog
    End Sub

    Public Sub Clear()
        m_oXDocument = Nothing
    End Sub

    Public ReadOnly Property XDocument() As Galtarix.Cascade.XDoc.CscXDocument
        Get
            Return m_oXDocument
        End Get
    End Property

    Public Sub DisplayExtractionResults()
    End Sub

    Public Sub EditDocument(ByVal EditMode As dlgEditDocument.eEditMode)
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

End Class
