' Stand-in for the maker's document editor control (Galtarix.ProjectExtension.ctlDocEditor): a
' viewer of a document's pages and fields. Not the maker's library.
Imports Galtarix.Locator

Public Class ctlDocEditor
    Inherits UserControl
    Implements IDocViewer

    Public Event DisplayModeChanged(ByVal NewDisplayMode As eDisplayMode) Implements IDocViewer.DisplayModeChanged
    Public Event PageNrChanged(ByVal PageNr As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean, ByVal AllowFirst As Boolean, ByVal AllowLast As Boolean) Implements IDocViewer.PageNrChanged
    Public Event XDocChanged(ByRef bSaveChanges As Boolean)

    Private m_eDisplayMode As eDisplayMode
    Private m_lCurrentPage As Integer
    Private m_oViewerObserver As Object
    Private m_bAllowFieldEditing As Boolean
    Private m_oProject As CscProject
    Private m_oClass As CscClass
    Private m_oTrainingDialog As ITrainingDialog
    Private m_bShowXDocFieldButton As Boolean
    Private m_bNonTrainableFieldsInactive As Boolean

    Public Property ContrastedHighlighting() As Boolean
    Public Property CurrentAlternativeIndex() As Integer = -1
    Public Property CurrentAlternativeSubFieldIndex() As Integer = -1
    Public Property CurrentFieldIndex() As Integer = -1
    Public Property CurrentLocatorIndex() As Integer
    Public Property FieldsVisible() As Boolean = True
    Public Property HighlightMode() As eHighlightMode
    Public Property LocatorHighlightMode() As eLocatorHighlightMode
    Public Property MsgBoxTitle() As String
    Public Property ReturnWords() As Boolean
    Public Property ShowAllAlternatives() As Boolean
    Public Property ViewerPanToField() As Boolean
    Public Property ViewerSelectField() As Boolean
    Public Property WidthFieldTree() As Short
    Public ReadOnly Property XDocument() As CscXDocument

    Public Property DisplayMode() As eDisplayMode Implements IDocViewer.DisplayMode
        Get
            Return m_eDisplayMode
        End Get
        Set(ByVal value As eDisplayMode)
            If value = m_eDisplayMode Then Return
            m_eDisplayMode = value
            RaiseEvent DisplayModeChanged(value)
        End Set
    End Property

    ''' <summary>
    ''' Sets the editor up for a project and the class whose fields it shows.
    ''' </summary>
    Public Sub InitializeDocEditor(ByVal oViewerObserver As Object, ByVal oProject As CscProject, ByVal oClass As CscClass, ByVal bShowXDocFieldButton As Boolean, ByVal bAllowFieldEditing As Boolean, ByVal oTrainingDialog As ITrainingDialog)
        m_oViewerObserver = oViewerObserver
        m_oProject = oProject
        m_oClass = oClass
        m_bShowXDocFieldButton = bShowXDocFieldButton
        m_bAllowFieldEditing = bAllowFieldEditing
        m_oTrainingDialog = oTrainingDialog
        m_bNonTrainableFieldsInactive = False
        Clear()
    End Sub

    Public Sub SetViewerObserver(ByVal oViewerObserver As Object, ByVal bEnable As Boolean)
        m_oViewerObserver = If(bEnable, oViewerObserver, Nothing)
    End Sub

    Public Sub ShowXDocFieldButton(ByVal bShow As Boolean)
        m_bShowXDocFieldButton = bShow
    End Sub

    Public Sub SetAllowFieldEditing(ByVal bAllow As Boolean)
        m_bAllowFieldEditing = bAllow
    End Sub

    ''' <summary>
    ''' Fields that training cannot learn are then shown inactive.
    ''' </summary>
    Public Sub DeactivateNonTrainableFields()
        m_bNonTrainableFieldsInactive = True
    End Sub

    Public Sub DisplayDocument(ByVal oXDoc As CscXDocument)
        Throw New NotImplementedException()
    End Sub

    Public Sub DisplayXDocFieldResults(ByVal oFields As XDocFields)
        Throw New NotImplementedException()
    End Sub

    Public Sub RefreshFields(ByVal eMode As eDisplayMode)
        Throw New NotImplementedException()
    End Sub

    Public Sub RefreshTableLabels()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Shows no document.
    ''' </summary>
    Public Sub Clear()
        _XDocument = Nothing
        m_lCurrentPage = 0
    End Sub

    Public Function GetCurrentPage() As Integer Implements IDocViewer.GetCurrentPage
        Return m_lCurrentPage
    End Function

    Public Function GetPageCount() As Integer Implements IDocViewer.GetPageCount
        Return If(XDocument Is Nothing, 0, XDocument.CDoc.Pages.Count)
    End Function

    Public Sub GotoPrevPage() Implements IDocViewer.GotoPrevPage
        Throw New NotImplementedException()
    End Sub

    Public Sub GotoNextPage() Implements IDocViewer.GotoNextPage
        Throw New NotImplementedException()
    End Sub

    Public Sub ZoomIn() Implements IDocViewer.ZoomIn
        Throw New NotImplementedException()
    End Sub

    Public Sub ZoomOut() Implements IDocViewer.ZoomOut
        Throw New NotImplementedException()
    End Sub

    Public Sub SetBestFit() Implements IDocViewer.SetBestFit
        Throw New NotImplementedException()
    End Sub
End Class
