Imports System.IO
Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.Locator

''' <summary>
''' The training-folder view of the main window: the documents of one training folder of the class
''' for extraction training, and the selected one in a document viewer placed right of the list,
''' below it or not at all. The main window shows it when a training folder is checked in the
''' knowledge-base explorer group, and drives it as document viewer, document folder and refresh
''' target.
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
    Private m_sFolderPath As String = ""
    Private m_DocIndex As Integer = -1
    Private m_oXDoc As Galtarix.Cascade.XDoc.CscXDocument
    Private m_eViewerMode As eViewerMode = eViewerMode.ViewerModeRight

    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.KBAdmin.ctlTrainsetFolder_lng", GetType(ctlTrainsetFolder).Module.Assembly)
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        colDocument.Text = m_oResMgr.GetString("ColDocument")
        colDate.Text = m_oResMgr.GetString("ColDate")
    End Sub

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

    ''' <summary>
    ''' Lists the documents of a training folder ("" is the default one) and shows the first.
    ''' </summary>
    Public Sub DisplayTrainingFolder(ByVal oProject As CscProject, ByVal sTrainingFolder As String)
        m_oProject = oProject
        m_sTrainingFolder = sTrainingFolder
        m_sFolderPath = GetExtractionTrainingPath(oProject, m_oExtrTrainClass, sTrainingFolder)
        CtlDocEditor1.InitializeDocEditor(Nothing, oProject, m_oExtrTrainClass, False, False, Nothing)
        FillDocumentList("")
    End Sub

    Public ReadOnly Property TrainingFolder() As String
        Get
            Return m_sTrainingFolder
        End Get
    End Property

    Public ReadOnly Property HaveCurrentDocument() As Boolean
        Get
            Return m_DocIndex >= 0
        End Get
    End Property

    ''' <summary>
    ''' Hands the current document to the main window's edit dialog, then lists the folder again on
    ''' the document the dialog ended on, or in the place of a deleted one.
    ''' </summary>
    Public Sub OnEditCurrentDocument()
        Dim eResult As dlgEditDocument.eEditResult = dlgEditDocument.eEditResult.CancelSingleDocument
        If m_oXDoc Is Nothing Then Return
        RaiseEvent OnEditDocument(m_oXDoc, eResult)
        FillDocumentList(GetCurrentXDocFilename(), m_DocIndex)
    End Sub

    ''' <summary>
    ''' Moves the current document into another training folder of the class, chosen by the user;
    ''' the main window moves it.
    ''' </summary>
    Public Sub OnMoveCurrentDocument()
        If m_oXDoc Is Nothing Then Return
        Dim sTargetFolder As String = AskTargetFolder()
        If sTargetFolder Is Nothing Then Return
        RaiseEvent MoveSelectedDocuments(New String() {GetCurrentXDocFilename()}, sTargetFolder)
        FillDocumentList("", m_DocIndex)
    End Sub

    ''' <summary>
    ''' Deletes the current document with its images, after asking.
    ''' </summary>
    Public Sub OnDeleteCurrentDocument()
        If m_oXDoc Is Nothing Then Return
        If MessageBox.Show(String.Format(m_oResMgr.GetString("AskDeleteDocument"), lvwDocuments.Items(m_DocIndex).Text), m_IOEM.MsgBoxTitle, _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return
        modFiles.DeleteXDoc(m_oXDoc)
        FillDocumentList("", m_DocIndex)
    End Sub

    Public Sub SetViewerRight()
        SetViewerMode(eViewerMode.ViewerModeRight, Orientation.Vertical, SplitContainer1.Width * 2 \ 5)
    End Sub

    Public Sub SetViewerBottom()
        SetViewerMode(eViewerMode.ViewerModeBottom, Orientation.Horizontal, SplitContainer1.Height \ 3)
    End Sub

    Public Sub SetViewerOff()
        m_eViewerMode = eViewerMode.ViewerModeOff
        SplitContainer1.Panel2Collapsed = True
    End Sub

    Public Function GetViewerMode() As eViewerMode
        Return m_eViewerMode
    End Function

    ''' <summary>
    ''' Lists the folder again, staying on the current document while it is there; nothing while no
    ''' folder is shown.
    ''' </summary>
    Public Shadows Sub Refresh() Implements IRefresh.Refresh
        If m_oProject Is Nothing Then Return
        FillDocumentList(GetCurrentXDocFilename())
    End Sub
#End Region

#Region "private"
    ''' <summary>
    ''' Lists the folder's documents by name, raises DocumentCountChanged (-1 for a missing folder)
    ''' and shows the document sSelect, else the one at lIndex or the last one before it.
    ''' </summary>
    Private Sub FillDocumentList(ByVal sSelect As String, Optional ByVal lIndex As Integer = 0)
        Dim oFolder As New DirectoryInfo(m_sFolderPath)
        Dim aFiles() As FileInfo = {}
        Dim lSelect As Integer

        lblHeader.Text = String.Format(m_oResMgr.GetString("LabelTrainingFolder"), m_sFolderPath)
        If oFolder.Exists Then
            aFiles = oFolder.GetFiles("*.xdc")
            Array.Sort(aFiles, Function(a, b) String.Compare(a.Name, b.Name, True))
        End If
        RaiseEvent OnSetStatusInfo(String.Format(m_oResMgr.GetString("StatusInfoLoadingTrainingFolder"), aFiles.Length))

        m_DocIndex = -1
        lvwDocuments.BeginUpdate()
        lvwDocuments.Items.Clear()
        For Each oFile As FileInfo In aFiles
            Dim oItem As ListViewItem = lvwDocuments.Items.Add(oFile.Name)
            oItem.SubItems.Add(oFile.LastWriteTime.ToString)
            oItem.Tag = oFile.FullName
        Next
        lvwDocuments.EndUpdate()
        RaiseEvent DocumentCountChanged(m_sTrainingFolder, If(oFolder.Exists, aFiles.Length, -1))

        lSelect = Array.FindIndex(aFiles, Function(f) f.FullName = sSelect)
        If lSelect < 0 Then lSelect = Math.Max(Math.Min(lIndex, aFiles.Length - 1), 0)
        ShowDocument(If(aFiles.Length > 0, lSelect, -1))
        RaiseEvent OnSetStatusInfo("")
    End Sub

    ''' <summary>
    ''' Makes the document at lIndex (-1: none) the current one and shows it in the viewer; the
    ''' images of the one shown before are freed. A document that cannot be shown leaves the
    ''' viewer empty.
    ''' </summary>
    Private Sub ShowDocument(ByVal lIndex As Integer)
        Dim oPrevXDoc As Galtarix.Cascade.XDoc.CscXDocument = m_oXDoc

        m_DocIndex = lIndex
        m_oXDoc = Nothing
        If lIndex >= 0 Then
            lvwDocuments.Items(lIndex).Selected = True
            lvwDocuments.Items(lIndex).EnsureVisible()
            Try
                m_oXDoc = New Galtarix.Cascade.XDoc.CscXDocumentClass
                m_oXDoc.Load(GetCurrentXDocFilename())
                CtlDocEditor1.DisplayDocument(m_oXDoc)
            Catch ex As Exception
                dlgErrorMessage.ShowErrorEx(ex, "", String.Format(m_oResMgr.GetString("ErrorLoadingXDoc"), lvwDocuments.Items(lIndex).Text), False)
                m_oXDoc = Nothing
                CtlDocEditor1.Clear()
            End Try
        Else
            CtlDocEditor1.DisplayDocument(Nothing)
        End If
        If oPrevXDoc IsNot Nothing Then oPrevXDoc.CDoc.UnloadImages()

        RaiseEvent CurrentDocumentChanged(m_DocIndex, m_DocIndex > 0, m_DocIndex < lvwDocuments.Items.Count - 1)
    End Sub

    ''' <summary>
    ''' Asks for one of the class's other training folders ("" is the default one); Nothing when
    ''' there is none or the user cancels.
    ''' </summary>
    Private Function AskTargetFolder() As String
        Dim oFolders As New List(Of String) From {""}
        oFolders.AddRange(From d In New DirectoryInfo(GetExtractionTrainingPath(m_oProject, m_oExtrTrainClass, "")).GetDirectories() Select d.Name)
        oFolders.Remove(m_sTrainingFolder)
        If oFolders.Count = 0 Then
            MessageBox.Show(m_oResMgr.GetString("InfoNoOtherTrainingFolder"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        End If

        Using dlgFolder As New Form With {.Text = m_oResMgr.GetString("TitleMoveDocument"), .FormBorderStyle = FormBorderStyle.FixedDialog, _
                                          .StartPosition = FormStartPosition.CenterParent, .MinimizeBox = False, .MaximizeBox = False, _
                                          .ShowInTaskbar = False, .ClientSize = New Size(320, 240)}
            Dim lstFolders As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
            Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Right}
            Dim btnCancel As New Button With {.Text = m_oResMgr.GetString("ButtonCancel"), .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right}
            Dim pnlButtons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30, .Padding = New Padding(4)}
            lstFolders.Items.AddRange((From s In oFolders Select If(s = "", m_oResMgr.GetString("DefaultTrainingFolder"), s)).ToArray())
            lstFolders.SelectedIndex = 0
            pnlButtons.Controls.AddRange(New Control() {btnOK, btnCancel})
            dlgFolder.Controls.AddRange(New Control() {lstFolders, pnlButtons, New Label With {.Text = m_oResMgr.GetString("LabelMoveDocument"), .Dock = DockStyle.Top}})
            dlgFolder.AcceptButton = btnOK
            dlgFolder.CancelButton = btnCancel
            AddHandler lstFolders.DoubleClick, Sub() dlgFolder.DialogResult = DialogResult.OK
            If dlgFolder.ShowDialog(Me) <> DialogResult.OK Then Return Nothing
            Return oFolders(lstFolders.SelectedIndex)
        End Using
    End Function

    Private Sub SetViewerMode(ByVal eMode As eViewerMode, ByVal eOrientation As Orientation, ByVal lListSize As Integer)
        m_eViewerMode = eMode
        SplitContainer1.Panel2Collapsed = False
        SplitContainer1.Orientation = eOrientation
        SplitContainer1.SplitterDistance = Math.Max(lListSize, SplitContainer1.Panel1MinSize)
    End Sub

    Private Sub lvwDocuments_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwDocuments.SelectedIndexChanged
        If lvwDocuments.SelectedIndices.Count = 1 AndAlso lvwDocuments.SelectedIndices(0) <> m_DocIndex Then
            ShowDocument(lvwDocuments.SelectedIndices(0))
        End If
    End Sub

    Private Sub ctlTrainsetFolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modColorLabel.RefreshUltraLabel(lblHeader)
    End Sub

    Private Sub CtlDocEditor1_DisplayModeChanged(ByVal NewDisplayMode As eDisplayMode) Handles CtlDocEditor1.DisplayModeChanged
        RaiseEvent DisplayModeChanged(NewDisplayMode)
    End Sub

    Private Sub CtlDocEditor1_PageNrChanged(ByVal PageNr As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean, ByVal AllowFirst As Boolean, ByVal AllowLast As Boolean) Handles CtlDocEditor1.PageNrChanged
        RaiseEvent PageNrChanged(PageNr, AllowPrev, AllowNext, AllowFirst, AllowLast)
    End Sub
#End Region

#Region "IDocViewer"
    Public Property DisplayMode() As eDisplayMode Implements IDocViewer.DisplayMode
        Get
            Return CtlDocEditor1.DisplayMode
        End Get
        Set(ByVal Value As eDisplayMode)
            CtlDocEditor1.DisplayMode = Value
        End Set
    End Property

    Public Function GetCurrentPage() As Integer Implements IDocViewer.GetCurrentPage
        Return CtlDocEditor1.GetCurrentPage()
    End Function

    Public Function GetPageCount() As Integer Implements IDocViewer.GetPageCount
        Return CtlDocEditor1.GetPageCount()
    End Function

    Public Sub GotoNextPage() Implements IDocViewer.GotoNextPage
        CtlDocEditor1.GotoNextPage()
    End Sub

    Public Sub GotoPrevPage() Implements IDocViewer.GotoPrevPage
        CtlDocEditor1.GotoPrevPage()
    End Sub

    Public Sub ZoomIn() Implements IDocViewer.ZoomIn
        CtlDocEditor1.ZoomIn()
    End Sub

    Public Sub ZoomOut() Implements IDocViewer.ZoomOut
        CtlDocEditor1.ZoomOut()
    End Sub

    Public Sub SetBestFit() Implements IDocViewer.SetBestFit
        CtlDocEditor1.SetBestFit()
    End Sub
#End Region

#Region "IDocFolder"
    ''' <summary>
    ''' A document node holding the current document, or Nothing when there is none.
    ''' </summary>
    Public Function GetCurrentDocNode() As CscDocNode Implements IDocFolder.GetCurrentDocNode
        If m_oXDoc Is Nothing Then Return Nothing
        Dim oDocNode As New CscDocNode
        oDocNode.Representations.Append(New CscXDocNode With {.XDoc = m_oXDoc})
        Return oDocNode
    End Function

    Public Function GetCurrentDocIndex() As Integer Implements IDocFolder.GetCurrentDocIndex
        Return m_DocIndex
    End Function

    Public Function GetDocCount() As Integer Implements IDocFolder.GetDocCount
        Return lvwDocuments.Items.Count
    End Function

    Public Sub GotoNextDoc() Implements IDocFolder.GotoNextDoc
        If m_DocIndex < lvwDocuments.Items.Count - 1 Then ShowDocument(m_DocIndex + 1)
    End Sub

    Public Sub GotoPrevDoc() Implements IDocFolder.GotoPrevDoc
        If m_DocIndex > 0 Then ShowDocument(m_DocIndex - 1)
    End Sub

    Public Function GetCurrentXDocFilename() As String Implements IDocFolder.GetCurrentXDocFilename
        Return If(m_DocIndex < 0, "", CStr(lvwDocuments.Items(m_DocIndex).Tag))
    End Function
#End Region

End Class
