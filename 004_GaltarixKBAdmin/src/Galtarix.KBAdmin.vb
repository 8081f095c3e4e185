' Runs the main window of a knowledge base administration tool: it manages the form's lifetime,
' updates toolbar tool states just before menus open, and passes events from the embedded controls
' and the edit dialog on to the shared project object, the status bar and the modified flag. Load
' creates m_oProject and may open a project file, and handlers below read m_oProject.ReadOnly, so
' they depend on that creation having worked. m_eControlName selects which view the View menu
' adapts to. m_oEditDlg is created when an edit starts, and its events reach the handlers here
' only while the field holds it. Closing and Closed release the project and save settings, in that
' order.
#Region "Imports statements"

Option Explicit On

Imports System.ComponentModel
Imports System.Drawing.Text
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Runtime.InteropServices

Imports Galtarix
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Forms
Imports Galtarix.Drivers
Imports Galtarix.Shared
Imports Galtarix.Shared.File
Imports Galtarix.Shared.Forms
Imports Galtarix.Shared.FR
Imports Galtarix.ProjectExtension
Imports Infragistics.Win.UltraWinGrid

#End Region
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements IApplication
    Implements ITrainingDialog


#Region "Declarations"



#End Region

    Private Sub UltraToolbarsManager1_BeforeToolDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolDropdown
        Dim oStateButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = Nothing
        Dim bGray As Boolean
        Dim bGrayEditTool As Boolean
        Dim bHaveDocument As Boolean

        ' Each case runs just before that menu drops down, so its enabled and checked states match
        ' the current view and selection at the moment the user sees them.
        Select Case e.Tool.Key
            Case "View"
                ' The viewer placement submenu only makes sense in the training folder view, so it
                ' is disabled everywhere else.
                UltraToolbarsManager1.Tools("Viewer Region").SharedProps.Enabled = (m_eControlName = eControlName.CtrlTrainingFolder)

                ' Despite its name, bGray is True whenever the knowledge base view is not shown,
                ' and it is used below as an Enabled value.
                bGray = m_eControlName <> eControlName.CtrlKnowledgeBase
                bGrayEditTool = m_eControlName <> eControlName.CtrlKnowledgeBase

                UltraToolbarsManager1.Tools("Highlight Mode").SharedProps.Enabled = bGray
                UltraToolbarsManager1.Tools("Zoom").SharedProps.Enabled = bGray


            Case "Viewer Region"
                ' The current viewer placement of the trainset folder is shown by checking the
                ' matching state button, so the submenu opens with the active choice marked.
                If m_eControlName = eControlName.CtrlTrainingFolder Then
                    Select Case CtlTrainsetFolder1.GetViewerMode
                        Case ctlTrainsetFolder.eViewerMode.ViewerModeRight
                            oStateButtonTool = CType(UltraToolbarsManager1.Tools("ViewerRight"), Infragistics.Win.UltraWinToolbars.StateButtonTool)

                        Case ctlTrainsetFolder.eViewerMode.ViewerModeBottom
                            oStateButtonTool = CType(UltraToolbarsManager1.Tools("ViewerBottom"), Infragistics.Win.UltraWinToolbars.StateButtonTool)

                        Case ctlTrainsetFolder.eViewerMode.ViewerModeOff
                            oStateButtonTool = CType(UltraToolbarsManager1.Tools("ViewerOff"), Infragistics.Win.UltraWinToolbars.StateButtonTool)

                    End Select
                    ' The skip flag is raised only around this assignment, so tool handlers that
                    ' consult m_bSkipToolEvents can treat the programmatic check as something
                    ' other than a user click.
                    m_bSkipToolEvents = True
                    oStateButtonTool.Checked = True
                    m_bSkipToolEvents = False
                End If

            Case "Document"
                ' For a read-only project these tools keep whatever state they already had. The
                ' Exclude check further down is synced in both cases.
                If Not m_oProject.ReadOnly Then
                    UltraToolbarsManager1.Tools("Rename Training Folder").SharedProps.Enabled = CtlKnowledgeBaseExBarCtrl1.AllowRename
                    UltraToolbarsManager1.Tools("Delete Training Folder").SharedProps.Enabled = CtlKnowledgeBaseExBarCtrl1.AllowDelete
                    UltraToolbarsManager1.Tools("Set as Default").SharedProps.Enabled = Not CtlKnowledgeBaseExBarCtrl1.IsDefault

                    ' Edit, Move and Delete all act on the selected training document, so all
                    ' three follow whether the folder view has a current document.
                    bHaveDocument = CtlTrainsetFolder1.HaveCurrentDocument
                    UltraToolbarsManager1.Tools("Edit Training Document").SharedProps.Enabled = bHaveDocument
                    UltraToolbarsManager1.Tools("Move Training Document").SharedProps.Enabled = bHaveDocument
                    UltraToolbarsManager1.Tools("Delete Training Document").SharedProps.Enabled = bHaveDocument
                End If
                oStateButtonTool = CType(UltraToolbarsManager1.Tools("Exclude Folder from Training"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                oStateButtonTool.Checked = CtlKnowledgeBaseExBarCtrl1.IsExcluded


            Case "Project"
                ' Insert and Display License need both license protection and the definition
                ' control's permission, while Generate needs only protection. For example, a
                ' protected project that disallows display/insert enables only Generate License.
                If Not m_oProject.ReadOnly Then
                    UltraToolbarsManager1.Tools("DeleteKnowledgeBase").SharedProps.Enabled = CtlKnowledgeBaseExBarCtrl1.AllowDeleteKnowledgeBase
                    If CtlKnowledgeBaseDef1.IsLicenseProtected Then
                        UltraToolbarsManager1.Tools("InsertLicense").SharedProps.Enabled = CtlKnowledgeBaseDef1.AllowLicenseDisplayInsert
                        UltraToolbarsManager1.Tools("DisplayLicense").SharedProps.Enabled = CtlKnowledgeBaseDef1.AllowLicenseDisplayInsert
                    Else
                        UltraToolbarsManager1.Tools("InsertLicense").SharedProps.Enabled = False
                        UltraToolbarsManager1.Tools("DisplayLicense").SharedProps.Enabled = False
                    End If
                    UltraToolbarsManager1.Tools("GenerateLicense").SharedProps.Enabled = CtlKnowledgeBaseDef1.IsLicenseProtected
                Else
                    ' A read-only project disables all four project tools at once, whatever the
                    ' knowledge base definition reports.
                    UltraToolbarsManager1.Tools("DeleteKnowledgeBase").SharedProps.Enabled = False
                    UltraToolbarsManager1.Tools("InsertLicense").SharedProps.Enabled = False
                    UltraToolbarsManager1.Tools("DisplayLicense").SharedProps.Enabled = False
                    UltraToolbarsManager1.Tools("GenerateLicense").SharedProps.Enabled = False
                End If  ' If Not m_oProject.ReadOnly Then

        End Select
    End Sub

    Private Sub UltraToolbarsManager1_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolbarListDropdown
        ' Cancelling stops the toolbar-list dropdown from opening, so the user cannot show or hide
        ' toolbars through it.
        e.Cancel = True
    End Sub

    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' While Load is still running, any activation hides the form again. Load clears the flag
        ' and calls Show itself once the project is ready.
        If m_bDuringFormLoad = True Then
            Me.Hide()
        End If
    End Sub

    Private Sub frmMain_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
       Handles Me.SystemColorsChanged
        ' The splitter, right panel and label border colours are set again after RefreshColors,
        ' the same way Load sets them.
        RefreshColors()
        Splitter1.BackColor = SPLITTER_BACK_COLOR
        Panel_Right.BackColor = SPLITTER_BACK_COLOR
        lblCtrlBorder.Appearance.BorderColor = LABEL_BORDER_COL
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim iWidth As Integer = 0

        RefreshColors()  ' Colors for Backfour of labels
        LocalizeControls()
        LocalizeMenus()

        Galtarix.Shared.Culture.LocalizeUltraWinExplorerBar()

        InitializeApplicationSettings()

        ' The explorer bar width is read from the per-user settings, with the current designer
        ' width as the default, so the first run keeps the layout unchanged.
        iWidth = CInt(GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Main", "ExplorerBarWidth", UltraExplorerBar1.Width))
        UltraExplorerBar1.Width = iWidth

        CtlDocEditor1.MsgBoxTitle = MsgBoxTitle
        ' Passing Nothing detaches any viewer observer from the editor. The display handler below
        ' does the same after each document to keep locator indicator boxes from appearing.
        CtlDocEditor1.SetViewerObserver(Nothing, False)

        Splitter1.BackColor = SPLITTER_BACK_COLOR
        Panel_Right.BackColor = SPLITTER_BACK_COLOR
        lblCtrlBorder.Appearance.BorderColor = LABEL_BORDER_COL

        DisableMenuItems()

        InitializeRecentProject()

        'Create new Galtarix Cascade project
        Try

            ' Creating the project object fails when the Cascade project component cannot be
            ' created. The handler then reports it and closes the form. Closing exits early
            ' because m_oProject is Nothing, and Closed skips saving settings because
            ' m_bHaveInitialized is still False.
            m_oProject = New Galtarix.Cascade.Project.CscProjectClass

        Catch ExcpCreateProject As Exception
            Me.Cursor = Cursors.Default

            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ExcpCreateProject, "", _
                  m_oResMgr.GetString("Galtarix Cascade Project not installed or license expired."), False)

            Me.Close()
            Exit Sub
        End Try
        ' Password checking is switched on here. The AskForReadPassword and AskForWritePassword
        ' handlers below supply the passwords through ProjectExt.
        m_oProject.CheckPassword = True

        ' The window starts in the unmodified state, so closing straight away does not ask to
        ' save.
        ProjectModified(False)

        ' The flag is cleared before a project is loaded and before Show, so later activations no
        ' longer hide the form.
        m_bDuringFormLoad = False

        ' A start-up project is opened only when a name was given and the file exists. Otherwise
        ' the window opens with the empty project created above.
        If ProjectFilename IsNot Nothing AndAlso ProjectFilename.Length > 0 Then
            If File.Exists(ProjectFilename) Then
                LoadProject(ProjectFilename, False)
            End If
        End If

        Me.Show()
        m_IOEM.HideSplash()
        ' Marking the form as initialized lets Closed save the recent project list and the
        ' settings. This stays False if Load exited early.
        m_bHaveInitialized = True

    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' If project creation failed in Load, there is nothing to save or release.
        If m_oProject Is Nothing Then Exit Sub

        If m_ProjModified Then
            ' Only a Cancel answer keeps the window open. Any other answer goes on to release the
            ' project.
            If AskForSavingProject() = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        Try
            ' The project is cleared before its script engine is shut down. All project-related
            ' references are then dropped so nothing keeps them alive after the window closes.
            ClearProject()

            m_oProject.DeinitScriptEngine()
            m_oProject = Nothing
            m_oPageRecognizing = Nothing
            m_oEditDlg = Nothing
            m_ILocatorDlg = Nothing
            m_IViewerControl = Nothing
            m_oImgClassifier = Nothing
            m_IDocViewer = Nothing
            m_IDocFolder = Nothing

        Catch ExcpClosing As Exception
            Me.Cursor = Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ExcpClosing, "", "", False)
        End Try
    End Sub

    Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Errors are ignored here, so a failure while saving settings or finishing the training
        ' bar still lets g_ClosingApplication be set and shutdown finish.
        On Error Resume Next

        If m_bHaveInitialized Then
            SaveRecentProjects()
            SaveApplicationSettings()
            CtlDocTrainingExBarCtrl1.FinalizeControl()
        End If

        g_ClosingApplication = True
    End Sub

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then InternalShowHelp()
    End Sub

#Region "CtlDocTrainingExBarCtrl1"
    'triggering document display
    Private Sub CtlDocTrainingExBarCtrl1_OnEditDocument(ByVal oXDC As Galtarix.Cascade.XDoc.CscXDocument, ByRef EditResult As Galtarix.ProjectExtension.dlgEditDocument.eEditResult, ByVal bAllowDelete As Boolean) Handles CtlDocTrainingExBarCtrl1.OnEditDocument
        ' For a read-only project the edit is refused with a message, and EditResult keeps the
        ' value the caller passed in.
        If m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("ProjectIsReadonly"), MsgBoxStyle.Information, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If
        ' The dialog is created only when needed. While m_oEditDlg holds it, its events (reading,
        ' navigation, add to training folder) reach the m_oEditDlg handlers below.
        If m_oEditDlg Is Nothing Then
            m_oEditDlg = New dlgEditDocument
        End If

        ' The dialog's Previous and Next buttons are started from the main toolbar's current
        ' document navigation state.
        Dim bEnableNext As Boolean = UltraToolbarsManager1.Tools("Next Document").SharedProps.Enabled
        Dim bEnablePrevious As Boolean = UltraToolbarsManager1.Tools("Previous Document").SharedProps.Enabled

        Dim oDocNode As Galtarix.Cascade.Project.CscDocNode = m_IDocFolder.GetCurrentDocNode

        ' The training bar opens documents in plain edit mode against the invoice base class, and
        ' the caller decides whether Delete is allowed.
        EditResult = m_oEditDlg.StartEditDocument(m_oProject, False, oXDC, bAllowDelete, _
        Me, "Training", dlgEditDocument.eEditMode.EditMode, Galtarix.ProjectExtension.eDocumentType.DocTypeInvoice, Galtarix.ProjectExtension.eDocumentSource.DocSourceExtraction, _
        bEnablePrevious, bEnableNext, False, _
        m_oProject.ClassByName(sINVOICE_BASECLASS), True)
        ' After each edit the dialog is disposed and the field cleared, so the next edit from this
        ' bar builds a new dialog with fresh event wiring.
        m_oEditDlg.Dispose()
        m_oEditDlg = Nothing
    End Sub

    Private Sub CtlDocTrainingExBarCtrl1_OnSetStatusInfo(ByVal sInfo As String) Handles CtlDocTrainingExBarCtrl1.OnSetStatusInfo
        DisplayStatusMessage(sInfo)
    End Sub

    Private Sub CtlDocTrainingExBarCtrl1_OnDisplayNewSamples() Handles CtlDocTrainingExBarCtrl1.OnDisplayNewSamples
        ' When the list of new samples is shown, field editing in the document editor is turned
        ' off.
        CtlDocEditor1.SetAllowFieldEditing(False)

    End Sub

    Private Sub CtlDocTrainingExBarCtrl1_OnDisplayDocument(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument) Handles CtlDocTrainingExBarCtrl1.OnDisplayDocument
        ' Fields are prepared only for a real document. DisplayDocument is still called when XDoc
        ' is Nothing.
        If XDoc Is Nothing = False Then
            PrepareXDocFields(XDoc)
        End If
        CtlDocEditor1.DisplayDocument(XDoc)
        'to avoid indicator boxes Locator
        CtlDocEditor1.SetViewerObserver(Nothing, False)
        ' Field results are shown only when the document has fields.
        If XDoc IsNot Nothing AndAlso XDoc.Fields.Count > 0 Then
            ' The document's own fields are wrapped with the XDoc source marker before the editor
            ' shows their results.
            Dim oXDocFields As New XDocFields(XDoc.Fields, eFieldSource.FieldSourceXDoc)
            CtlDocEditor1.DisplayXDocFieldResults(oXDocFields)
        End If

    End Sub

    'Add document to training set
    Private Sub CtlDocTrainingExBarCtrl1_OnAddToTrainSet(ByVal oTrainDoc As Galtarix.Mailroom.NewSamples.TrainDoc, ByRef bCancel As Boolean) Handles CtlDocTrainingExBarCtrl1.OnAddToTrainSet
        ' bCancel is passed by reference, so a cancellation from the training set logic reaches
        ' the raising control.
        AddTrainDocToTrainingSet(oTrainDoc, bCancel)
    End Sub

    Private Sub CtlDocTrainingExBarCtrl1_OnRefreshDocuments() Handles CtlDocTrainingExBarCtrl1.OnRefreshDocuments
        CtlDocTrainingExBarCtrl1.RefreshDocuments()
    End Sub

    Private Sub CtlDocTrainingExBarCtrl1_OnShowFilterOptions() Handles CtlDocTrainingExBarCtrl1.OnShowFilterOptions
        CtlDocTrainingExBarCtrl1.ShowFilterOptions()
    End Sub

    Private Sub CtlDocTrainingExBarCtrl1_OnDeleteSamples() Handles CtlDocTrainingExBarCtrl1.OnDeleteSamples
        CtlDocTrainingExBarCtrl1.DeleteSamples()
    End Sub

    Private Sub CtlDocTrainingExBarCtrl1_ActivateAddToTrainFolder(ByVal bEnable As Boolean) Handles CtlDocTrainingExBarCtrl1.ActivateAddToTrainFolder
        ' In a read-only project the Add to Training Set tool keeps its current state, whatever
        ' the control requests.
        If Not m_oProject.ReadOnly Then
            UltraToolbarsManager1.Tools("Add Document to Training Set").SharedProps.Enabled = bEnable
        End If
    End Sub

    Private Sub CtlDocTrainingExBarCtrl1_ActivateExtractDocument(ByVal bEnable As Boolean) Handles CtlDocTrainingExBarCtrl1.ActivateExtractDocument
        ' Unlike adding to the training set, extraction is enabled or disabled even for read-only
        ' projects.
        UltraToolbarsManager1.Tools("Extract Document").SharedProps.Enabled = bEnable
    End Sub

    Private Sub CtlDocTrainingExBarCtrl1_OnProjectChanged() Handles CtlDocTrainingExBarCtrl1.OnProjectChanged
        ProjectModified(True)
    End Sub


#End Region


#Region "m_oEditDlg"

    Private Sub m_oEditDlg_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_oEditDlg.Closed
    End Sub

    Private Sub m_oEditDlg_OnAddToTrainingFolder(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal DocSource As ProjectExtension.eDocumentSource, ByRef bCancel As Boolean) Handles m_oEditDlg.OnAddToTrainingFolder
        ' DocSource comes from the dialog unchanged, so the training set logic knows where the
        ' document came from.
        AddCurrentDocumentToTrainingSet(oXDoc, DocSource, bCancel)
    End Sub

    'invoke ShowAbout-dialog from wizard in OEM-specific way
    Private Sub m_oEditDlg_OnShowAbout() Handles m_oEditDlg.OnShowAbout
        ' The version shown is the file version of the running executable, and showing it is left
        ' to the OEM object.
        m_IOEM.ShowAbout(Me, FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location).FileVersion)

    End Sub

    Private Sub m_oEditDlg_OnReadingDocument(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal bOverwriteOCR As Boolean, ByVal bOCRDetectOrientation As Boolean, ByRef bDocChanged As Boolean) Handles m_oEditDlg.OnReadingDocument
        Dim oFileInfo As FileInfo
        Dim sStatusMsg As String

        ' The wait cursor and status text are set before reading starts, because ReadDocument runs
        ' on the UI thread and DisplayStatusMessage repaints the status bar at once.
        Cursor.Current = Cursors.WaitCursor
        DisplayStatusMessage(m_oResMgr.GetString("StatusInfoInitializingOCREngine"))

        oFileInfo = New FileInfo(oXDoc.FileName)
        ' Only the file name is inserted into the status text. For example, a document stored as
        ' …\invoice1.xdc is shown as invoice1.xdc.
        sStatusMsg = String.Format(m_oResMgr.GetString("StatusInfoReadDocument"), oFileInfo.Name)
        DisplayStatusMessage(sStatusMsg)

        StatusBar1.Panels("ProgressOCR").Visible = True

        ' Recognition always uses the project's default recognition profile. The Boolean result
        ' goes back to the dialog through bDocChanged, so it can tell whether the document
        ' changed.
        bDocChanged = ReadDocument(m_oProject.RecogProfiles.ItemByID(m_oProject.RecogProfiles.DefaultProfileIdPr), oXDoc, bOverwriteOCR)

        ' The progress panel is shown only while reading. Passing an empty message resets the
        ' status text to Ready.
        StatusBar1.Panels("ProgressOCR").Visible = False
        DisplayStatusMessage("")

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub m_oEditDlg_OnShowCursor(ByVal eCursor As System.Windows.Forms.Cursor) Handles m_oEditDlg.OnShowCursor
        Cursor.Current = eCursor
    End Sub

    Private Sub m_oEditDlg_OnNextDocument(ByRef bAllowPrevious As Boolean, ByRef bAllowNext As Boolean, ByRef oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal EditMode As dlgEditDocument.eEditMode) Handles m_oEditDlg.OnNextDocument
        ' Without a document folder, the ByRef arguments go back unchanged, so the dialog keeps
        ' its current document and buttons.
        If m_IDocFolder Is Nothing Then
            Exit Sub
        End If

        m_IDocFolder.GotoNextDoc()
        ' The navigation states are read after the move. The CurrentDocumentChanged handler below
        ' sets these two tools from the folder's event.
        bAllowPrevious = UltraToolbarsManager1.Tools("Previous Document").SharedProps.Enabled
        bAllowNext = UltraToolbarsManager1.Tools("Next Document").SharedProps.Enabled

        ' A new XDocument is loaded from the folder's new current file and handed back to the
        ' dialog through oXDoc.
        oXDoc = New CscXDocumentClass
        oXDoc.Load(m_IDocFolder.GetCurrentXDocFilename())
    End Sub

    Private Sub m_oEditDlg_OnPreviousDocument(ByRef bAllowPrevious As Boolean, ByRef bAllowNext As Boolean, ByRef oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal EditMode As dlgEditDocument.eEditMode) Handles m_oEditDlg.OnPreviousDocument
        ' Mirrors the next-document handler: move, read the toolbar navigation state, then load
        ' the new current file.
        If m_IDocFolder Is Nothing Then
            Exit Sub
        End If
        m_IDocFolder.GotoPrevDoc()
        bAllowPrevious = UltraToolbarsManager1.Tools("Previous Document").SharedProps.Enabled
        bAllowNext = UltraToolbarsManager1.Tools("Next Document").SharedProps.Enabled

        oXDoc = New CscXDocumentClass
        oXDoc.Load(m_IDocFolder.GetCurrentXDocFilename())

    End Sub

#End Region

#Region "CtlKnowledgeBaseDef1"
    Private Sub CtlKnowledgeBaseDef1_Modified() Handles CtlKnowledgeBaseDef1.Modified
        ProjectModified(True)
    End Sub
#End Region

#Region "CtlKnowledgeBaseExBarCtrl1"
    Private Sub CtlKnowledgeBaseExBarCtrl1_OnShowKnowledgeBases() Handles CtlKnowledgeBaseExBarCtrl1.OnShowKnowledgeBases
        ' The knowledge base view is switched in first, then the definition control is forced to
        ' update its contents.
        DisplayControl(eControlName.CtrlKnowledgeBase)
        CtlKnowledgeBaseDef1.ForceUpdate()
    End Sub

    Private Sub CtlKnowledgeBaseExBarCtrl1_OnShowTrainFolders(ByVal sTrainFolder As String) Handles CtlKnowledgeBaseExBarCtrl1.OnShowTrainFolders
        ' The view is switched before the folder is filled, and the folder gets the project
        ' together with the selected training folder name.
        DisplayControl(eControlName.CtrlTrainingFolder)
        CtlTrainsetFolder1.DisplayTrainingFolder(m_oProject, sTrainFolder)
    End Sub

    Private Sub CtlKnowledgeBaseExBarCtrl1_ProjectChanged() Handles CtlKnowledgeBaseExBarCtrl1.ProjectChanged
        ProjectModified(True)
    End Sub
#End Region

#Region "CtlTrainsetFolder1"
    Private Sub CtlTrainsetFolder1_DocumentCountChanged(ByVal TrainingFolder As String, ByVal DocCount As Integer) Handles CtlTrainsetFolder1.DocumentCountChanged
        ' A failure while updating the counter is shown to the user and does not reach the
        ' trainset folder control.
        Try
            CtlKnowledgeBaseExBarCtrl1.RefreshTrainingItemCounter(TrainingFolder, DocCount)
        Catch ExcpDocCountChanged As Exception
            dlgErrorMessage.ShowErrorEx(ExcpDocCountChanged, "", "", False)
        End Try
    End Sub

    Private Sub CtlTrainsetFolder1_MoveSelectedDocuments(ByVal Documents() As String, ByVal TargetFolder As String) Handles CtlTrainsetFolder1.MoveSelectedDocuments
        Dim iDoc As Integer
        Dim oXDoc As CscXDocument
        Dim sDoc As String
        Dim sTargetPath As String

        ' The target is a subfolder of the training base path, or the base path itself when
        ' TargetFolder is empty. For example, "Sub" gives m_sTrainBasePath & "\Sub".
        If Len(TargetFolder) > 0 Then
            sTargetPath = m_sTrainBasePath & "\" & TargetFolder
        Else
            sTargetPath = m_sTrainBasePath
        End If

        ' Each document is moved by copying it and then deleting the source. If loading or copying
        ' throws, the delete is skipped, the error is shown and the loop goes on with the next
        ' document.
        For iDoc = LBound(Documents) To UBound(Documents)
            sDoc = Documents(iDoc)
            Try
                oXDoc = New CscXDocumentClass
                oXDoc.Load(sDoc)
                ' Copy XDoc
                Galtarix.Locator.modExtrTrainSet.CopyXDocToFolder(oXDoc, sTargetPath)
                ' Delete XDoc
                modFiles.DeleteXDoc(oXDoc)
            Catch ExcpMoveDoc As Exception
                dlgErrorMessage.ShowErrorEx(ExcpMoveDoc, "", "", False)
            End Try
        Next

        ' Both the source and the target folder counters are refreshed with -1, because the exact
        ' counts are not known here.
        CtlKnowledgeBaseExBarCtrl1.RefreshTrainingItemCounter(CtlTrainsetFolder1.TrainingFolder, -1)
        ' Changing the document count is currently not possible with the CtlKnowledgeBaseExBarCtrl control
        CtlKnowledgeBaseExBarCtrl1.RefreshTrainingItemCounter(TargetFolder, -1)
    End Sub

    Private Sub CtlTrainsetFolder1_OnSetStatusInfo(ByVal sInfo As String) Handles CtlTrainsetFolder1.OnSetStatusInfo
        DisplayStatusMessage(sInfo)
    End Sub

    'triggering document display
    Private Sub CtlTrainsetFolder1_OnEditDocument(ByVal oXDC As Galtarix.Cascade.XDoc.CscXDocument, ByRef EditResult As Galtarix.ProjectExtension.dlgEditDocument.eEditResult) Handles CtlTrainsetFolder1.OnEditDocument
        ' Same read-only guard as the training bar's edit handler.
        If m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("ProjectIsReadonly"), MsgBoxStyle.Information, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        If m_oEditDlg Is Nothing Then
            m_oEditDlg = New dlgEditDocument
        End If

        Dim bEnableNext As Boolean = UltraToolbarsManager1.Tools("Next Document").SharedProps.Enabled
        Dim bEnablePrevious As Boolean = UltraToolbarsManager1.Tools("Previous Document").SharedProps.Enabled

        ' The folder view edits in knowledge mode against m_oExtrTrainClass with Delete always
        ' allowed. Here the dialog is not disposed, so the next edit from this view reuses the
        ' same instance.
        EditResult = m_oEditDlg.StartEditDocument(m_oProject, False, oXDC, True, _
        Me, "Knowledge", dlgEditDocument.eEditMode.EditKnowledgeMode, Galtarix.ProjectExtension.eDocumentType.DocTypeInvoice, Galtarix.ProjectExtension.eDocumentSource.DocSourceExtraction, _
        bEnablePrevious, bEnableNext, False, m_oExtrTrainClass, True)
    End Sub
#End Region

    Private Sub m_IDocViewer_DisplayModeChanged(ByVal NewDisplayMode As Galtarix.Shared.eDisplayMode) Handles m_IDocViewer.DisplayModeChanged
        Dim oStateButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = Nothing

        ' Only two display modes have a matching highlight tool. Any other mode leaves the checked
        ' tool as it was.
        Select Case NewDisplayMode
            Case eDisplayMode.DisplayModeNone
                oStateButtonTool = CType(UltraToolbarsManager1.Tools("No Highlighting"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
            Case eDisplayMode.DisplayModeEditedField
                oStateButtonTool = CType(UltraToolbarsManager1.Tools("Trainings Mode"), Infragistics.Win.UltraWinToolbars.StateButtonTool)

        End Select
        If oStateButtonTool Is Nothing = False Then
            oStateButtonTool.Checked = True
        End If
    End Sub

    Private Sub m_IDocViewer_PageNrChanged(ByVal PageNr As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean, ByVal AllowFirst As Boolean, ByVal AllowLast As Boolean) Handles m_IDocViewer.PageNrChanged
        ' The viewer's page flags drive the page navigation tools. AllowFirst and AllowLast are
        ' not used.
        UltraToolbarsManager1.Tools("Previous Page").SharedProps.Enabled = AllowPrev
        UltraToolbarsManager1.Tools("Next Page").SharedProps.Enabled = AllowNext
    End Sub

    Private Sub m_IDocFolder_CurrentDocumentChanged(ByVal DocIndex As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean) Handles m_IDocFolder.CurrentDocumentChanged
        ' DocIndex -1 means the folder has no current document. The editor is cleared only when
        ' the document correction view is active.
        If m_eControlName = eControlName.CtrlDocCorrection AndAlso DocIndex = -1 Then
            CtlDocEditor1.Clear()
        End If
        UltraToolbarsManager1.Tools("Previous Document").SharedProps.Enabled = AllowPrev
        UltraToolbarsManager1.Tools("Next Document").SharedProps.Enabled = AllowNext
        ' An open locator dialog is kept pointed at the current document node.
        If m_ILocatorDlg Is Nothing = False Then
            m_ILocatorDlg.SetDocNode(m_IDocFolder.GetCurrentDocNode)
        End If

        If m_IViewerControl Is Nothing = False Then
            m_IViewerControl.EnableNextDoc(AllowNext)
            m_IViewerControl.EnablePrevDoc(AllowPrev)
            ' The viewer control shows the new node when there is one and is cleared otherwise.
            ' Its document navigation follows the same flags as the toolbar.
            If DocIndex > -1 Then
                m_IViewerControl.ShowDocNode(m_IDocFolder.GetCurrentDocNode, True)
            Else
                m_IViewerControl.Clear()
            End If
        End If
    End Sub

    Private Sub m_oProject_AskForReadPassword(ByRef strReadPassword As String, ByRef pvbCancel As Boolean) Handles m_oProject.AskForReadPassword
        ' The user's answer comes back through ProjectExt. pvbCancel is passed by reference, so a
        ' cancel reaches the project.
        strReadPassword = ProjectExt.GetReadPassword(pvbCancel)
    End Sub

    Private Sub m_oProject_AskForWritePassword(ByRef strWritePassword As String, ByRef pvbCancel As Boolean) Handles m_oProject.AskForWritePassword
        strWritePassword = ProjectExt.GetWritePassword(pvbCancel)
    End Sub

    Private Sub m_oProject_OnLoad(ByVal pXmlAppNode As Galtarix.Cascade.Project.CscXmlNode)

    End Sub

    Private Sub m_oProject_OnSave(ByVal pXmlAppNode As Galtarix.Cascade.Project.CscXmlNode)

    End Sub

    Private Sub m_oProject_DoEvents()

        Application.DoEvents()
    End Sub

    Private Sub ShowLanguageDialog()
        '' Display Language Dialog
        Dim dlgSelLang As New dlgSelectLanguage
        ' The language dialog is given the registry locations for language and product settings,
        ' the message title and the private folder.
        dlgSelLang.DisplayLanguageDialog(Me, "SOFTWARE\Galtarix\Transformation\4.0\Languages", "SOFTWARE\Galtarix\Transformation\4.0", MsgBoxTitle, PrivateFolder, m_IOEM.ShowLanguageLink)
    End Sub

    Private Sub InternalShowHelp()
        ' Help is opened with the fixed context ID for this window and the executing assembly.
        Galtarix.Licensing.modHelp.ShowHelp(0, lCONTEXTID, Assembly.GetExecutingAssembly, _
            MsgBoxTitle, PrivateFolder)
    End Sub

    Private Sub DisplayStatusMessage(ByVal Msg As String)
        ' An empty message means idle, so the localized Ready text is shown. Refresh repaints the
        ' status bar at once, even while a long operation holds the UI thread.
        If Len(Msg) = 0 Then
            StatusBar1.Panels(0).Text = m_oResMgr.GetString("Ready")
        Else
            StatusBar1.Panels(0).Text = Msg
        End If
        StatusBar1.Refresh()
    End Sub

    Private Sub DisplayOCRProgress(ByVal Percentage As Integer)
        ' The percentage goes straight into the progress panel, which is visible only while OCR
        ' runs.
        StatusBar1.Panels("ProgressOCR").ProgressBarInfo.Value = Percentage
        StatusBar1.Refresh()
    End Sub

    Private Sub DisplayPageProgress(ByVal PageNr As Integer, ByVal PageCount As Integer)
        ' PageNr is zero-based, so one is added for display. For example, PageNr 0 with PageCount
        ' 3 fills the LabelOCR format with 1 and 3.
        StatusBar1.Panels("ProgressOCR").ProgressBarInfo.Label = String.Format(m_oResMgr.GetString("LabelOCR"), PageNr + 1, PageCount)
        StatusBar1.Refresh()
    End Sub

End Class
