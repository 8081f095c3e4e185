' Stand-in for the maker's document edit dialog (Galtarix.ProjectExtension.dlgEditDocument). Not the
' maker's library.
Public Class dlgEditDocument
    Inherits Form

    ''' <summary>
    ''' What the dialog edits the document for; the callers name one mode in several ways, and
    ''' those names share one value.
    ''' </summary>
    Public Enum eEditMode
        EditMode = 0
        eEditModeTrain = 0
        EditKnowledgeMode = 1
        Reference = 2
        REFERENCE_DOCUMENT_EDIT = 2
    End Enum

    Public Enum eEditResult
        SaveDocument = 0
        CancelSingleDocument = 1
        DeleteDocument = 2
    End Enum

    Public Event OnAddToTrainingFolder(ByVal oXDoc As CscXDocument, ByVal DocSource As eDocumentSource, ByRef bCancel As Boolean)
    Public Event OnShowAbout()
    Public Event OnReadingDocument(ByVal oXDoc As CscXDocument, ByVal bOverwriteOCR As Boolean, ByVal bOCRDetectOrientation As Boolean, ByRef bDocChanged As Boolean)
    Public Event OnShowCursor(ByVal eCursor As Cursor)
    Public Event OnNextDocument(ByRef bAllowPrevious As Boolean, ByRef bAllowNext As Boolean, ByRef oXDoc As CscXDocument, ByVal EditMode As eEditMode)
    Public Event OnPreviousDocument(ByRef bAllowPrevious As Boolean, ByRef bAllowNext As Boolean, ByRef oXDoc As CscXDocument, ByVal EditMode As eEditMode)

    Public Function StartEditDocument(ByVal oProject As CscProject, ByVal bReferenceDocument As Boolean, ByVal oXDoc As CscXDocument, ByVal bAllowDelete As Boolean, ByVal oOwner As IWin32Window, ByVal sRegSection As String, ByVal EditMode As eEditMode, ByVal DocType As eDocumentType, ByVal DocSource As eDocumentSource, ByVal bAllowPrevious As Boolean, ByVal bAllowNext As Boolean, ByVal bReadOnly As Boolean, ByVal oClass As CscClass, ByVal bAllowAddToTraining As Boolean) As eEditResult
        Throw New NotImplementedException()
    End Function
End Class
