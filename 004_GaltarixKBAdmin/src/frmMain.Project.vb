' Manages the lifecycle of the knowledge-base project held in m_oProject: opening, validating,
' saving, guarding it with a lock file, and tracking unsaved changes in the window title. Opening
' runs OnLoadProject or OnRecentProj through AskForSavingProject and then LoadProject, which
' clears the old state, tries the lock, loads the file, picks a training class and hands it to
' InitializeExtractionClass to set up the controls. Saving runs OnSaveProject through SaveProject,
' which validates first and then clears the modified flag. A ten-slot most-recent list
' (m_RecentProjects, index 0 newest) is shared by the load, save and menu code and kept in the
' user settings. Menus are enabled only after a load succeeds and are disabled again by
' ClearProject and each failed-load path.
Imports Microsoft.VisualBasic
Imports System
Imports system.reflection
Imports System.Resources
Imports System.IO
Imports System.Threading
Imports System.Diagnostics.FileVersionInfo
Imports System.Environment
Imports System.Math
Imports System.Security.Permissions

Imports Galtarix.Shared
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project2
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.XDoc2
Imports Galtarix.Cascade.ImageClassifier
Imports Galtarix.Cascade.ImageClassifier2
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.InvoiceLoc2
Imports Galtarix.Locator
Imports Galtarix.Locator.Table
Imports Galtarix.Memphis.FR2
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Memphis.Viewer2
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.Forms2
Imports Galtarix.Mailroom.Common
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinExplorerBar
Imports Galtarix.ProjectExtension


Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
	Implements IApplication
    Implements ITrainingDialog

#Region "Member variables"


#End Region


    ''' <summary>
    ''' Save and load in the methods below go by m_oProject.FileName and their Filename arguments,
    ''' not by this property.
    ''' </summary>
    Public Property ProjectFilename() As String Implements Galtarix.ProjectExtension.IApplication.ProjectFilename
        Get
            Return Me.m_sProjectFilename
        End Get
        Set(ByVal Value As String)
            Me.m_sProjectFilename = Value
        End Set
    End Property


#Region "Project related functions"

    Private Function ValidateProject() As MsgBoxResult
        Dim Answer As Integer
        Dim sMessage As String
        Dim bOK As Boolean

        ' An unmodified project is reported as Yes without running validation, so saving it again
        ' never prompts.
        If m_ProjModified = False Then
            ValidateProject = MsgBoxResult.Yes
            Exit Function
        End If

        sMessage = ""
        bOK = m_oProject.ValidateDefinition(sMessage)

        If bOK = False Then
            ' Button3 (Cancel) is the default, so pressing Enter does not save an invalid
            ' definition. The DialogResult stored in an Integer converts to MsgBoxResult because
            ' Yes, No and Cancel have the same numbers in both enums.
            Answer = MessageBox.Show(String.Format(m_oResMgr.GetString("WarningInvalidProject"), _
            sMessage), MsgBoxTitle, MessageBoxButtons.YesNoCancel, _
            MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
            ValidateProject = Answer
        Else
            ValidateProject = MsgBoxResult.Yes
        End If
    End Function


    Private Sub ClearProject()
        ' The training and reference-set controls are emptied first, so they hold nothing from the
        ' old project while its state is reset below.
        CtlDocTrainingExBarCtrl1.Clear()
        CtlReferenceSet1.Clear()
        CtlReferenceSetExBarCtrl1.Clear()

        m_bIsProjectLoaded = False
        m_oProject.Clear()
        ' A fresh ProjectExt is created rather than cleared, so nothing from the previous project
        ' carries over.
        m_oProjectExt = New Galtarix.ProjectExtension.ProjectExt
        m_oImgClassifier = Nothing
        m_oProject.ReadOnly = False
        m_ProjectBasePath = vbNullString

        modOCR.PageRecognizing = Nothing
        If Not m_oEditDlg Is Nothing Then
            m_oEditDlg.Dispose()
            m_oEditDlg = Nothing
        End If
        ' Drops the .lck file of the previous project so another user can open it.
        ReleaseLock()
        DisableMenuItems()
    End Sub

    Private Sub PushRecentProject(ByVal Filename As String)
        ' 0 is the newest
        Dim i, j As Integer

        ' j defaults to 9, so a new name pushes out the oldest entry. If the name is already
        ' listed, only the entries above it move. For example, pushing C onto [A,B,C,D,...] finds
        ' j=2 and gives [C,A,B,D,...], with no duplicate.
        j = 9
        For i = 0 To 9
            If m_RecentProjects(i) = Filename Then
                j = i
            End If
        Next i

        For i = j - 1 To 0 Step -1
            m_RecentProjects(i + 1) = m_RecentProjects(i)
        Next i
        m_RecentProjects(0) = Filename

        UpdateRecentProjectMenu()
    End Sub

	Private Sub InitializeRecentProject()
        Dim i, lProjects As Integer
        Dim sProject As String

        ' lProjects is the next free slot. Names whose file no longer exists are skipped, so the
        ' surviving entries move up toward slot 0.
        lProjects = 0
        For i = 0 To 9
            sProject = GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", _
                "Settings", _
                "RecentProject" & i, "")
            If Len(sProject) > 0 Then
                If File.Exists(sProject) Then  'filter out vanished files
                    m_RecentProjects(lProjects) = sProject
                    lProjects += 1
                End If
            Else
                m_RecentProjects(lProjects) = ""
            End If
        Next i

        ' The prefixes become menu captions; the "&" marks the access key, so entries read 1 to 9,
        ' and the tenth, "1&0 ", uses 0 as its key.
        For i = 0 To 8
            m_RecProjMenuPrefix(i) = "&" & i + 1 & " "
        Next i
        m_RecProjMenuPrefix(9) = "1&0 "

        UpdateRecentProjectMenu()
    End Sub

	Private Sub UpdateRecentProjectMenu()
        Dim i As Integer
        Dim Name, sProject As String
        ' Each slot i maps to a toolbar tool named "RecentProj" & i. Empty slots hide their tool
        ' instead of showing a blank entry.
        For i = 0 To 9
            sProject = m_RecentProjects(i)
            Name = "RecentProj" & i.ToString
            If Len(sProject) > 0 Then
                Me.UltraToolbarsManager1.Tools(Name).SharedProps.Visible = True
                Me.UltraToolbarsManager1.Tools(Name).SharedProps.Caption = m_RecProjMenuPrefix(i) & sProject
            Else
                Me.UltraToolbarsManager1.Tools(Name).SharedProps.Visible = False
            End If
        Next i

        ' Slot 0 is empty only when the whole list is empty, so this disables the submenu exactly
        ' when there is nothing to show.
        If Len(m_RecentProjects(0)) = 0 Then
            Me.UltraToolbarsManager1.Tools("RecentProjects").SharedProps.Enabled = False
        Else
            Me.UltraToolbarsManager1.Tools("RecentProjects").SharedProps.Enabled = True
        End If
    End Sub

	Private Sub SaveRecentProjects()
        Dim lIndex As Integer
        Dim sProject As String
        For lIndex = 0 To 9
            sProject = m_RecentProjects(lIndex)
            If Len(sProject) > 0 Then  'add new entries
                SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", _
                    "Settings", _
                    "RecentProject" & lIndex, sProject)
            Else  'clean unused entries from the registry
                ' "-1" as the default tells a missing value apart from a stored one, so
                ' DeleteSetting runs only for values that exist. Errors while cleaning up are
                ' ignored so that the remaining slots are still processed.
                Try
                    Dim sVal As String = GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", _
                            "Settings", _
                            "RecentProject" & lIndex, "-1")

                    If sVal <> "" And sVal <> "-1" Then  'exists, so we can delete it
                        DeleteSetting("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", _
                            "Settings", _
                            "RecentProject" & lIndex)
                    End If
                Catch ex As System.Exception
                End Try
            End If
        Next lIndex
    End Sub

	Private Sub OnRecentProj(ByVal FileIndex As Integer)
        If AskForSavingProject() = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        ' If loading throws, the entry is dropped from the list: the entries below it move up one
        ' and slot 9 is emptied.
        Try
            LoadProject(m_RecentProjects(FileIndex))
        Catch ex As System.Exception
            Dim i As Integer
            For i = FileIndex To 8
                m_RecentProjects(i) = m_RecentProjects(i + 1)
            Next i
            m_RecentProjects(9) = ""
            UpdateRecentProjectMenu()
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns No when there is nothing to save, so callers go on without a prompt. It returns
    ''' Cancel when the user cancels the prompt, or when the save is stopped at the validation
    ''' question or fails.
    ''' </summary>
    Private Function AskForSavingProject() As MsgBoxResult
        Dim Answer As MsgBoxResult

        If m_oProject Is Nothing Then
            Return MsgBoxResult.No
        End If
        If m_ProjModified = False Then
            Return MsgBoxResult.No
        End If

        ' The DialogResult is cast to MsgBoxResult, which is valid because Yes, No and Cancel
        ' share numeric values in both enums.
        Answer = CType(System.Windows.Forms.MessageBox.Show(m_oResMgr.GetString("Do you want to save the current project?"), MsgBoxTitle, System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Question), Microsoft.VisualBasic.MsgBoxResult)

        If Answer = MsgBoxResult.Cancel Then
            Return Answer
        End If


        ' A No answer is returned unchanged, so callers go on and the unsaved changes are
        ' discarded.
        If Answer = MsgBoxResult.Yes Then
            If SaveProject(m_oProject.FileName) = MsgBoxResult.Cancel Then
                Return MsgBoxResult.Cancel
            End If
        End If
        Return Answer
    End Function

	Private Function SaveProject(ByRef FName As String) As MsgBoxResult
        Dim Filename As String

        SaveProject = ValidateProject()

        ' Only Yes continues. A No or Cancel from the validation prompt is returned to the caller
        ' unchanged, and nothing is written.
        If SaveProject <> MsgBoxResult.Yes Then
            Exit Function
        End If

        Filename = FName
        DisplayStatusMessage(m_oResMgr.GetString("Saving project"))

        ' A project with no file name yet holds no lock, so one is taken on the target file. The
        ' result of TryLock is not checked here.
        If Len(m_oProject.FileName) = 0 Then
            TryLock(Filename)
        End If

        Try
            m_oProject.Save(Filename)
            ProjectModified(False)
            PushRecentProject(Filename)
        Catch ex As System.Exception
            Call MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' A failed save counts as cancelled, so callers keep the unsaved project.
            SaveProject = MsgBoxResult.Cancel
        End Try

        DisplayStatusMessage("")
    End Function

    Public Sub OnSaveProject(Optional ByVal sProjectFilename As String = "")
        ' An empty argument falls back to the project's current file name. A project that has
        ' never been saved has none, and that case is treated as an internal error.
        If Len(sProjectFilename) = 0 Then 'choose path and file
            sProjectFilename = m_oProject.FileName
            If Len(sProjectFilename) = 0 Then
                Throw New System.Exception("Internal error")
            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        SaveProject(sProjectFilename)

        Me.Cursor = Cursors.Default
    End Sub

    Private Function TryLock(ByVal ProjFilename As String) As Boolean
        ' Lock file name: "<Project file name>.lck" 

        Dim oFileInfo As New System.IO.FileInfo(ProjFilename)
        ' The lock name replaces the extension. For example, a project file "A.xyz" in folder D
        ' gets the lock "D\A.lck".
        Dim sShortName As String = oFileInfo.Name
        Dim sLockName As String = oFileInfo.DirectoryName & _
            "\" & sShortName.Substring(0, sShortName.Length - oFileInfo.Extension.Length) & _
            ".lck"

        Try
            ' FileMode.Create creates the lock file or truncates an existing one. FileShare.None
            ' makes the open fail while another handle holds it, and that failure lands in the
            ' Catch below.
            m_ProjectLockFile = New FileStream(sLockName, FileMode.Create, FileAccess.Write, FileShare.None)
            ' Where sharing modes hold only within one process, the byte lock keeps other
            ' processes out.
            Try : m_ProjectLockFile.Lock(0, 1) : Catch : m_ProjectLockFile.Close() : m_ProjectLockFile = Nothing : Throw : End Try
        Catch ex As System.Exception
            Dim msg = String.Format(m_oResMgr.GetString("ProjFileLocked"), ProjFilename)
            MsgBox(msg, MsgBoxStyle.Information, m_IOEM.MsgBoxTitle)
            Return False
        End Try

        Return True
    End Function

    Private Sub ReleaseLock()
        If m_ProjectLockFile Is Nothing Then
            Exit Sub
        End If
        ' The name is read before Close, because the lock file is then deleted by path.
        Dim lockName As String = m_ProjectLockFile.Name
        m_ProjectLockFile.Close()
        Dim fi As New FileInfo(lockName)
        fi.Delete()
        m_ProjectLockFile = Nothing
    End Sub

    Public Sub OnLoadProject()
        Dim Dlg As DialogResult
        Dim Answer As MsgBoxResult

        Answer = AskForSavingProject()
        If Answer = MsgBoxResult.Cancel Then Exit Sub

        ' Initialize with last project path
        Try
            ' Starts the dialog at the last successfully loaded project. A missing or unreadable
            ' setting just leaves the field as it is.
            Me.OpenFileDialog1.FileName = GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", _
                "Settings", _
                "ProjectPath", "")
        Catch ex As Exception
        End Try


        With OpenFileDialog1
            .Title = m_oResMgr.GetString("DlgTitleOpenProject")
            .Filter = ProjectFileFilter
            .FilterIndex = 1
            .ShowReadOnly = True
        End With

        Dlg = OpenFileDialog1.ShowDialog()
        If Dlg = DialogResult.Cancel Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Try
            ' The "open as read-only" checkbox of the dialog is passed on, so no lock is attempted
            ' for such an open.
            LoadProject(OpenFileDialog1.FileName, OpenFileDialog1.ReadOnlyChecked)
        Catch ltc As LoadCanceledException
            ' A canceled load shows no error; only the status text is cleared.
            StatusBar1.Panels("Info").Text = ""
            Exit Sub
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Call MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
    End Sub

	Private Sub LoadProject(ByVal Filename As String, Optional ByVal bReadOnly As Boolean = False)
        ' Pending window messages are processed before the wait cursor is set and the old project
        ' is torn down.
        Application.DoEvents()
        ' Make sure to release all resources from a previous project.
        GC.Collect()
        Me.Cursor = Cursors.WaitCursor
        ' Reset here so a freshly loaded project starts unmodified, whatever state the previous
        ' one was in.
        m_ProjModified = False
        ClearProject()

        DisplayStatusMessage(m_oResMgr.GetString("Loading project ..."))
        Dim bProjectWasOpenedReadOnly As Boolean = False
        ' Read-only comes from three sources: the dialog checkbox, a failed lock (someone else has
        ' the project open), or the read-only attribute of the file. When the lock fails, loading
        ' goes on in read-only mode instead of stopping.
        If bReadOnly = False Then
            If TryLock(Filename) = False Then 'returns false if could not be locked
                DisplayStatusMessage("")
                DisableMenuItems()
                Me.Cursor = Cursors.Default
                bProjectWasOpenedReadOnly = True
            End If
        Else
            bProjectWasOpenedReadOnly = True
        End If

        Dim oFileInfo As New System.IO.FileInfo(Filename)
        If CBool(oFileInfo.Attributes And System.IO.FileAttributes.ReadOnly) Then
            bProjectWasOpenedReadOnly = True
        End If

        ' The absolute directory of the project is kept; RefSettings.xml is read from it further
        ' below.
        m_ProjectBasePath = Path.GetDirectoryName(Path.GetFullPath(Filename))
        Try
            m_oProject.Load(Filename)

            ' no extraction for invoice projects
            UltraToolbarsManager1.Tools("SelectClassForExtractionTraining").SharedProps.Enabled = Not m_oProject.IsInvoiceProject
            ' Training class choice: a non-invoice project uses its default class when
            ' DefaultClassId is above 0, otherwise its first base class (the collection is indexed
            ' from 1). A project with no base class aborts the load.
            If Not m_oProject.IsInvoiceProject Then
                If m_oProject.DefaultClassId > 0 Then
                    m_oExtrTrainClass = m_oProject.ClassByID(m_oProject.DefaultClassId)
                    sINVOICE_BASECLASS = m_oExtrTrainClass.Name
                Else
                    If m_oProject.BaseClasses.Count <> 0 Then
                        sINVOICE_BASECLASS = m_oProject.BaseClasses(1).Name
                        m_oExtrTrainClass = m_oProject.BaseClasses(1)
                    Else
                        ' This abort path resets the UI itself and leaves the Try normally, so the
                        ' Catch below does not run.
                        ClearProject()
                        Me.Cursor = Cursors.Default
                        DisableMenuItems()
                        DisplayStatusMessage("")
                        StatusBar1.Panels("Info").Appearance.Image = Nothing
                        DisplayAppTitle("", False)
                        Call MessageBox.Show(String.Format(m_oResMgr.GetString("InfoProjectHasNoClasses"), m_IOEM.MsgBoxTitle), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                End If
            Else
                If m_oProject.BaseClasses.Count <> 0 Then
                    sINVOICE_BASECLASS = m_oProject.BaseClasses(1).Name
                    m_oExtrTrainClass = m_oProject.BaseClasses(1)
                Else
                    ' Without a base class there is no training class; the load is aborted below.
                    Throw New System.Exception(String.Format(m_oResMgr.GetString("InfoProjectHasNoClasses"), m_IOEM.MsgBoxTitle))
                End If
            End If

            ' Set only after Load, so the read-only state found above applies to the loaded
            ' project.
            m_oProject.ReadOnly = bProjectWasOpenedReadOnly
            StatusBar1.Panels("Info").Appearance.Image = ProjectExt.GetLockBitmap(m_oProject)
            StatusBar1.Panels("Info").ToolTipText = ProjectExt.GetLockString(m_oProject)
            ' Without a valid write password the project is forced read-only even when it was
            ' locked for writing.
            If m_oProject.HasWritePassword And (Not m_oProject.WritePasswordEntered) Then
                m_oProject.ReadOnly = True
                Call MessageBox.Show(m_oResMgr.GetString("InfoNoValidWritePasswordEntered"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' m_bIsProjectLoaded becomes True only at the end of the Try, so any failure above
            ' leaves it False after ClearProject.
            m_bIsProjectLoaded = True
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Information, m_IOEM.MsgBoxTitle)
            ReleaseLock()
            DisableMenuItems()
            DisplayStatusMessage("")
            StatusBar1.Panels("Info").Appearance.Image = Nothing
            DisplayAppTitle("", False)
            Exit Sub
        End Try

        Dim sPath As String

        ' Reference settings are rebuilt for each load from RefSettings.xml in the project
        ' directory.
        m_oReferenceSettings = New clsReferenceSettings()

        sPath = m_ProjectBasePath & "\RefSettings.xml"
        m_oReferenceSettings.Load(sPath)
        ' A False result means the training set could not be initialized. The load then ends with
        ' the menus disabled, although the project itself stays loaded.
        If Not InitializeExtractionClass(m_oExtrTrainClass) Then
            Me.Cursor = Cursors.Default
            MsgBox(m_oResMgr.GetString("LoadAborted"), MsgBoxStyle.Information, m_IOEM.MsgBoxTitle)
            DisableMenuItems()
            DisplayStatusMessage("")
            StatusBar1.Panels("Info").Appearance.Image = Nothing
            DisplayAppTitle("", False)
            Exit Sub
        End If

        CtlTrainsetFolder1.InitializeControlItems(CtlKnowledgeBaseExBarCtrl1)

        ' The path is stored only after a complete load, so the Open dialog next starts at a
        ' project that loaded successfully.
        SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", _
            "Settings", _
            "ProjectPath", Filename)

        DisplayAppTitle(Filename, IsProjectReadOnly(m_oProject))

        DisplayStatusMessage("")
        Me.Cursor = Cursors.Default


        EnableMenuItems()
        ' Moves this file to the top of the recent list, or adds it there.
        PushRecentProject(Filename)

        UltraExplorerBar1.Groups(0).Selected = True
    End Sub


    Private Function InitializeExtractionClass(ByVal oTrainClass As Galtarix.Cascade.Project.CscClass) As Boolean

        ' The training path is derived from the project and the class and is set first, before the
        ' controls that work on this class are initialized.
        m_sTrainBasePath = GetExtractionTrainingPath(m_oProject, oTrainClass, "")

        ' Field items are set up once for each class name; settings that already exist in
        ' RefSettings.xml are kept.
        If Not m_oReferenceSettings.FieldItemsInitializedForClass(oTrainClass.Name) Then
            m_oReferenceSettings.SetupFieldItems(oTrainClass)
        End If

        ' The training set is initialized first, because the knowledge-base list below is given
        ' this same control. This is the only step whose failure makes the method return False.
        If Not CtlKnowledgeBaseExBarCtrl1.InitializeTrainingSet(m_oProject, oTrainClass) Then
            Return False
        End If

        CtlKnowledgeBaseDef1.InitializeKnowledgeBaseList(m_oProject, m_oProjectExt, CtlKnowledgeBaseExBarCtrl1, oTrainClass)

        CtlDocTrainingExBarCtrl1.InitializeControl(m_oProject, oTrainClass)
        CtlReferenceSetExBarCtrl1.ReferenceSettings = m_oReferenceSettings
        CtlReferenceSetExBarCtrl1.Project = m_oProject
        CtlReferenceSet1.InitializeReferenceSet(Nothing, m_oProject, oTrainClass, m_oReferenceSettings, CtlReferenceSetExBarCtrl1, Me)

        ' The document editor is shown with field editing turned off and untrainable fields
        ' deactivated, so in this view fields can be looked at but not edited.
        CtlDocEditor1.InitializeDocEditor(Nothing, m_oProject, oTrainClass, False, True, Me)
        CtlDocEditor1.ShowXDocFieldButton(False)
        CtlDocEditor1.SetAllowFieldEditing(False)
        CtlDocEditor1.DeactivateNonTrainableFields()
        Return True
    End Function

    Public Sub ProjectModified(ByVal bModified As Boolean)
        ' Read-only projects are never marked as modified, so AskForSavingProject never offers to
        ' save them.
        If m_oProject.ReadOnly Then
            Exit Sub
        End If

        If bModified = True Then
            m_ProjModified = True
            ' Mid with only a start position returns the last character, so the "*" is added only
            ' once.
            If Mid(Me.Text, Len(Me.Text)) <> "*" Then  'mark as modified
                Me.Text = Me.Text & "*"
            End If
        Else
            m_ProjModified = False
            If InStr(Me.Text, "*") > 0 Then 'remove modification marker
                ' The title is cut at the last "*". For example, "KBAdmin - a.fpr*" becomes
                ' "KBAdmin - a.fpr".
                Me.Text = Mid(Me.Text, 1, InStrRev(Me.Text, "*") - 1)
            End If
        End If
    End Sub


#End Region

    Private Sub DisableMenuItems()
        ' Switches to the knowledge-base group and turns off its task items before the menus and
        ' the other groups are disabled, and then shows no control.
        SwitchToGroup(eGroupName.GroupKnowledgeBase)
        CtlKnowledgeBaseExBarCtrl1.DisableAllTaskItems()

        ChangeMenuItems(False)

        ChangeExplorerBarGroups(False)

        DisplayControl(eControlName.CtrlNothing)
    End Sub

    Private Sub EnableMenuItems()
        ' Only the menus and explorer groups are turned back on. The knowledge-base task items
        ' turned off by DisableMenuItems are not re-enabled here.
        ChangeMenuItems(True)

        ChangeExplorerBarGroups(True)
    End Sub

End Class
