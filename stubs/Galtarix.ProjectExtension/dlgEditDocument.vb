' Stand-in for the maker's document edit dialog (Galtarix.ProjectExtension.dlgEditDocument): the
' document in the document editor with the fields of its class for editing, and buttons to step to
' the previous or next document of the caller's folder, add it to the training folder, delete it,
' save it or cancel. Plain Windows Forms; not the maker's library.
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

    Private WithEvents m_oEditor As New ctlDocEditor With {.Dock = DockStyle.Fill, .WidthFieldTree = 260}
    Private WithEvents m_btnPrevious As New Button With {.Text = "< &Previous", .AutoSize = True}
    Private WithEvents m_btnNext As New Button With {.Text = "&Next >", .AutoSize = True}
    Private WithEvents m_btnAddToTraining As New Button With {.Text = "&Add to Training Folder", .AutoSize = True}
    Private WithEvents m_btnDelete As New Button With {.Text = "&Delete", .AutoSize = True}
    Private WithEvents m_btnSave As New Button With {.Text = "&Save", .AutoSize = True}
    Private WithEvents m_btnCancel As New Button With {.Text = "Cancel", .AutoSize = True}

    Private m_oXDoc As CscXDocument
    Private m_oClass As CscClass
    Private m_eEditMode As eEditMode
    Private m_eDocSource As eDocumentSource
    Private m_eResult As eEditResult
    Private m_bSaveOnLeave As Boolean

    Public Sub New()
        Text = "Edit Document"
        Size = New Size(900, 640)
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        MinimizeBox = False
        Dim oButtons As FlowLayoutPanel = Flow(FlowDirection.RightToLeft, m_btnCancel, m_btnSave, m_btnDelete, m_btnAddToTraining, m_btnNext, m_btnPrevious)
        oButtons.Dock = DockStyle.Bottom
        Controls.Add(m_oEditor)
        Controls.Add(oButtons)
        CancelButton = m_btnCancel
    End Sub

    ''' <summary>
    ''' Shows the document for editing, with every field of the class (one it lacks is added empty),
    ''' until it is saved, deleted or the dialog is left; says which. Stepping to another document
    ''' saves the one edited before; Cancel leaves the current one unsaved. Adding to the training
    ''' folder is offered when asked for and in the mode for training, not for a document of a
    ''' training folder (EditKnowledgeMode), which is in one already.
    ''' </summary>
    Public Function StartEditDocument(ByVal oProject As CscProject, ByVal bReferenceDocument As Boolean, ByVal oXDoc As CscXDocument, ByVal bAllowDelete As Boolean, ByVal oOwner As IWin32Window, ByVal sRegSection As String, ByVal EditMode As eEditMode, ByVal DocType As eDocumentType, ByVal DocSource As eDocumentSource, ByVal bAllowPrevious As Boolean, ByVal bAllowNext As Boolean, ByVal bReadOnly As Boolean, ByVal oClass As CscClass, ByVal bAllowAddToTraining As Boolean) As eEditResult
        m_oClass = oClass
        m_eEditMode = EditMode
        m_eDocSource = DocSource
        m_eResult = eEditResult.CancelSingleDocument
        Text = If(EditMode = eEditMode.Reference, "Edit Reference Document", If(EditMode = eEditMode.EditKnowledgeMode, "Edit Training Document", "Edit Document"))
        m_oEditor.InitializeDocEditor(Nothing, oProject, oClass, False, Not bReadOnly, Nothing)
        m_btnDelete.Visible = bAllowDelete AndAlso Not bReadOnly
        m_btnAddToTraining.Visible = (bAllowAddToTraining OrElse EditMode = eEditMode.eEditModeTrain) AndAlso EditMode <> eEditMode.EditKnowledgeMode AndAlso Not bReadOnly
        m_btnSave.Enabled = Not bReadOnly
        ShowDocument(oXDoc, bAllowPrevious, bAllowNext)
        ShowDialog(oOwner)
        m_oEditor.Clear()
        Return m_eResult
    End Function

    ''' <summary>
    ''' A document not read yet is first read by the program, which owns the recognition profile.
    ''' </summary>
    Private Sub ShowDocument(ByVal oXDoc As CscXDocument, ByVal bAllowPrevious As Boolean, ByVal bAllowNext As Boolean)
        m_oXDoc = oXDoc
        If oXDoc.Words.Count = 0 Then
            Dim bDocChanged As Boolean
            RaiseEvent OnReadingDocument(oXDoc, False, False, bDocChanged)
        End If
        For Each oFieldDef As CscFieldDef In If(m_oClass Is Nothing, New CscFieldDefs, m_oClass.Fields)
            If Not oXDoc.Fields.Exists(oFieldDef.Name) Then oXDoc.Fields.Create(oFieldDef.Name)
        Next
        m_oEditor.DisplayDocument(oXDoc)
        m_btnPrevious.Enabled = bAllowPrevious
        m_btnNext.Enabled = bAllowNext
    End Sub

    ''' <summary>
    ''' The edited document is saved, then the caller's folder steps on and hands the next one over.
    ''' </summary>
    Private Sub StepDocument(ByVal bNext As Boolean)
        Dim bAllowPrevious As Boolean = m_btnPrevious.Enabled
        Dim bAllowNext As Boolean = m_btnNext.Enabled
        Dim oXDoc As CscXDocument = m_oXDoc
        Validate()
        m_bSaveOnLeave = m_btnSave.Enabled
        m_oEditor.Clear()
        m_bSaveOnLeave = False
        If bNext Then
            RaiseEvent OnNextDocument(bAllowPrevious, bAllowNext, oXDoc, m_eEditMode)
        Else
            RaiseEvent OnPreviousDocument(bAllowPrevious, bAllowNext, oXDoc, m_eEditMode)
        End If
        ShowDocument(oXDoc, bAllowPrevious, bAllowNext)
    End Sub

    Private Sub m_oEditor_XDocChanged(ByRef bSaveChanges As Boolean) Handles m_oEditor.XDocChanged
        bSaveChanges = m_bSaveOnLeave
    End Sub

    Private Sub m_btnPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_btnPrevious.Click
        StepDocument(False)
    End Sub

    Private Sub m_btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_btnNext.Click
        StepDocument(True)
    End Sub

    Private Sub m_btnAddToTraining_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_btnAddToTraining.Click
        Dim bCancel As Boolean
        Validate()
        RaiseEvent OnAddToTrainingFolder(m_oXDoc, m_eDocSource, bCancel)
    End Sub

    ''' <summary>
    ''' Deletes the document file and its images, after asking.
    ''' </summary>
    Private Sub m_btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_btnDelete.Click
        If MessageBox.Show(Me, "Delete the document " & IO.Path.GetFileName(m_oXDoc.FileName) & " and its images?", Text,
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return
        For Each oSource As CscSourceFile In m_oXDoc.CDoc.SourceFiles
            IO.File.Delete(oSource.FileName)
        Next
        IO.File.Delete(m_oXDoc.FileName)
        m_eResult = eEditResult.DeleteDocument
        Close()
    End Sub

    Private Sub m_btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_btnSave.Click
        Validate()
        m_oXDoc.Save()
        m_eResult = eEditResult.SaveDocument
        Close()
    End Sub

    Private Sub m_btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_btnCancel.Click
        Close()
    End Sub
End Class
