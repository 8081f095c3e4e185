' Drives a side panel with three explorer-bar groups: a list of knowledge groups (one
' knowledge-base entry plus one entry per training subdirectory), a Details group and a Tasks
' group whose items are shown, hidden and enabled to match the current selection.
' InitializeTrainingSet must run first, because it stores the project and class that most other
' methods read and it rebuilds the list from disk. Checking a list entry switches between the
' knowledge-base view and the training-folder view and raises an event so the host can show
' matching content. Folder tasks act on the file system and the class's default folder here, while
' knowledge-base tasks go to the host as events and come back through UpdateKBDetails,
' UpdateKBFolders and InvalidDocCount.
Imports Infragistics
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win
Imports Galtarix.Shared
Imports System.IO
Imports Galtarix.Locator
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade
Imports Galtarix.OEM
''' <summary>
''' Every lookup uses string keys of the designer-built groups "KnowledgeGroups", "Details" and
''' "Tasks" and their items, so a designer key and the strings in this class must stay in step.
''' </summary>
Public Class ctlKnowledgeBaseExBarCtrl

  ''' <summary>
  ''' Which view the panel is in; kept in m_KnowledgeType and used by
  ''' RefreshCurrentKnowledgeGroupItem to decide which show event to raise again.
  ''' </summary>
  Public Enum eKnowledgeType
    KnowledgeBase
    TrainFolder
  End Enum

  ''' <summary>
  ''' Knowledge-base and license tasks are not carried out in this control; ItemClick only raises
  ''' these events and the host does the work.
  ''' </summary>
  Public Event OnCreateKnowledgeBase()
  Public Event OnImportKnowledgeBase()
  Public Event OnDeleteKnowledgeBase()
  Public Event OnDisplayLicense()
  Public Event OnInsertLicense()
  Public Event OnGenerateLicense()
  Public Event OnShowKnowledgeBases()
  ''' <summary>
  ''' Carries the Tag of the checked folder item, which is the bare folder name relative to the
  ''' training base path, not the prefixed item key.
  ''' </summary>
  Public Event OnShowTrainFolders(ByVal sTrainFolder As String)
  ''' <summary>
  ''' Raised when the class's DefaultTrainingFolder changes through a rename of the default folder
  ''' or through Set As Default, so the host can treat the project as modified.
  ''' </summary>
  Public Event ProjectChanged()

  ''' <summary>
  ''' Fills the Details group for one knowledge-base file and sets which license tasks are visible.
  ''' KBInfo set to Nothing marks the file invalid and shows ErrMsg in place of the description.
  ''' Reads m_oProject, so InitializeTrainingSet must have run before the host calls this.
  ''' </summary>
  Public Sub UpdateKBDetails(ByVal FInfo As FileInfo, ByVal KBInfo As CscKnowledgeBaseInfo, _
                             ByVal ErrMsg As String, ByVal bActive As Boolean)
    ' Both license flags are reset first so a previous file's licensing does not carry over; they
    ' are only raised again further down.
    m_AllowGenerateLicense = False
    m_AllowActivateLicense = False
    Dim oDetailsGroup As UltraExplorerBarGroup = uebKnowledge.Groups("Details")
    Dim oItem As UltraExplorerBarItem = oDetailsGroup.Items("Filename")
    oItem.Text = FInfo.Name
    oItem = oDetailsGroup.Items("Date")
    ' The "g" format gives the short date and short time of the current culture.
    oItem.Text = m_oResMgr.GetString("LastModified") & FInfo.LastWriteTime.ToString("g")
    Dim bCanEdit As DefaultableBoolean
    If Not (KBInfo Is Nothing) Then
      oItem = oDetailsGroup.Items("State")
      oItem.Visible = True
      If bActive = True Then
        oItem.Text = m_oResMgr.GetString("StateActive")
        oItem.Settings.AppearancesSmall.Appearance.Image = 3
      Else
        oItem.Text = m_oResMgr.GetString("StateInactive")
        oItem.Settings.AppearancesSmall.Appearance.Image = 4
      End If
      oItem = oDetailsGroup.Items("Type")
      oItem.Text = m_oResMgr.GetString("Type")
      ' A type string outside these three cases leaves only the "Type" label with no suffix.
      Select Case KBInfo.KnowledgeBaseType
        Case "GerAmounts"
          oItem.Text &= m_oResMgr.GetString("TypeAmount")
        Case "GerDates"
          oItem.Text &= m_oResMgr.GetString("TypeInvoiceDate")
        Case "GerOrder"
          oItem.Text &= m_oResMgr.GetString("TypeOrder")
      End Select
      oItem = oDetailsGroup.Items("DocCount")
      oItem.Text = m_oResMgr.GetString("DocCount") & KBInfo.DocumentCount.ToString()
      oItem = oDetailsGroup.Items("Algorithm")
      Select Case KBInfo.KnowledgeBaseAlgo
        Case CscKnowledgeBaseAlgo.CscKBAlgoGeneral
          oItem.Text = m_oResMgr.GetString("Algorithm") & m_oResMgr.GetString("AlgoGeneral")
        Case CscKnowledgeBaseAlgo.CscKBAlgoSpecific
          oItem.Text = m_oResMgr.GetString("Algorithm") & m_oResMgr.GetString("AlgoSpecific")
      End Select
      oItem = oDetailsGroup.Items("Owner")
      oItem.Text = m_oResMgr.GetString("Owner") & KBInfo.Owner
      oItem = oDetailsGroup.Items("Description")
      oItem.Text = m_oResMgr.GetString("Description") & KBInfo.Description
      ' Generate is offered for any protected file, but Display and Insert also need the file to
      ' be active and m_AllowLicensing, which InitializeTrainingSet sets only for writable
      ' projects. Example: a protected, inactive file shows Generate License alone.
      If KBInfo.IsLicenseProtected Then
        m_AllowGenerateLicense = True
        If bActive = True Then
          If m_AllowLicensing Then m_AllowActivateLicense = True
        End If
      End If
    Else
      ' Invalid file: the same Details slots are reset to their bare labels so no values from an
      ' earlier file remain.
      oItem = oDetailsGroup.Items("State")
      oItem.Text = m_oResMgr.GetString("StateInvalid")
      oItem.Settings.AppearancesSmall.Appearance.Image = 5
      oItem.Visible = True

      oItem = oDetailsGroup.Items("Type")
      oItem.Text = m_oResMgr.GetString("Type")

      oItem = oDetailsGroup.Items("DocCount")
      oItem.Text = m_oResMgr.GetString("DocCount") & "?"

      oItem = oDetailsGroup.Items("Algorithm")
      oItem.Text = m_oResMgr.GetString("Algorithm")

      oItem = oDetailsGroup.Items("Owner")
      oItem.Text = m_oResMgr.GetString("Owner")

      oItem = oDetailsGroup.Items("Description")
      oItem.Text = ErrMsg
    End If

    ' Delete stays visible but is disabled for a read-only project; m_AllowDeleteKnowledgeBase at
    ' the end applies the same rule for callers reading AllowDeleteKnowledgeBase.
    If m_oProject.ReadOnly Then
      bCanEdit = DefaultableBoolean.False
    Else
      bCanEdit = DefaultableBoolean.True
    End If

    Dim oTaskGroup As UltraExplorerBarGroup = uebKnowledge.Groups("Tasks")
    Dim oTaskItem As UltraExplorerBarItem = oTaskGroup.Items("DeleteKnowledgeBase")
    oTaskItem.Visible = True

    oTaskItem.Settings.Enabled = bCanEdit

    ' The separator follows Generate License alone, since Display and Insert can only be visible
    ' when Generate is.
    If m_AllowGenerateLicense = True Then
      oTaskGroup.Items("Separator").Visible = True
    Else
      oTaskGroup.Items("Separator").Visible = False
    End If
    oTaskGroup.Items("GenerateLicense").Visible = m_AllowGenerateLicense
    oTaskGroup.Items("DisplayLicense").Visible = m_AllowActivateLicense
    oTaskGroup.Items("InsertLicense").Visible = m_AllowActivateLicense
    m_AllowDeleteKnowledgeBase = Not m_oProject.ReadOnly
  End Sub

  ''' <summary>
  ''' Switches the Details group to a summary of all knowledge bases by reusing the single-file
  ''' slots: Type carries the amount count, Date the date count and DocCount the order count.
  ''' Example: 2, 1 and 0 give m_nKBCount 3. Per-file tasks are hidden and deleting is disallowed
  ''' because no single file is selected.
  ''' </summary>
  Public Sub UpdateKBFolders(ByVal KBAmounts As Integer, ByVal KBDates As Integer, ByVal KBOrders As Integer)
    m_nKBCount = KBAmounts + KBDates + KBOrders
    Dim oDetailsGroup As UltraExplorerBarGroup = uebKnowledge.Groups("Details")
    Dim oItem As UltraExplorerBarItem = oDetailsGroup.Items("State")
    ' State has no meaning for the summary, so it is hidden rather than cleared.
    oItem.Visible = False

    oItem = oDetailsGroup.Items("Filename")
    oItem.Text = m_oResMgr.GetString("AvailableKB")

    oItem = oDetailsGroup.Items("Type")
    oItem.Text = m_oResMgr.GetString("Amounts") & KBAmounts.ToString()

    oItem = oDetailsGroup.Items("Date")
    oItem.Text = m_oResMgr.GetString("Dates") & KBDates.ToString()

    oItem = oDetailsGroup.Items("DocCount")
    oItem.Text = m_oResMgr.GetString("Order") & KBOrders.ToString()

    oItem = oDetailsGroup.Items("Algorithm")
    oItem.Text = ""

    oItem = oDetailsGroup.Items("Owner")
    oItem.Text = ""

    oItem = oDetailsGroup.Items("Description")
    oItem.Text = ""

    Dim oTaskGroup As UltraExplorerBarGroup = uebKnowledge.Groups("Tasks")
    oItem = oTaskGroup.Items("DeleteKnowledgeBase")
    oTaskGroup.Items("GenerateLicense").Visible = False
    oTaskGroup.Items("DisplayLicense").Visible = False
    oTaskGroup.Items("InsertLicense").Visible = False
    oTaskGroup.Items("Separator").Visible = False
    oItem.Visible = False
    m_AllowDeleteKnowledgeBase = False
  End Sub

  ''' <summary>
  ''' Sets only the group captions; item captions are set in the Load handler. Called from the
  ''' constructor after InitializeComponent because the groups exist only once the designer code has
  ''' run.
  ''' </summary>
  Private Sub Localize()
    uebKnowledge.Groups("Details").Text = m_oResMgr.GetString("GroupDetails")
    uebKnowledge.Groups("Tasks").Text = m_oResMgr.GetString("GroupTasks")
    uebKnowledge.Groups("KnowledgeGroups").Text = m_oResMgr.GetString("GroupKnowledgeGroups")
  End Sub

#Region "Members"

  ''' <summary>
  ''' Folder name of the default training group. Wherever it is joined to m_sTrainingBasePath the
  ''' path points at the base directory itself, and the subdirectory scan skips any folder whose
  ''' name matches it.
  ''' </summary>
  Public Const DEFAULT_TRAINFOLDER = ""

  ''' <summary>
  ''' Source of every caption and message, looked up in this assembly under that base name;
  ''' GetString returns Nothing for a key it does not find.
  ''' </summary>
  Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.KBAdmin.ctlKnowledgeBaseExBarCtrl_lng", GetType(ctlKnowledgeBaseExBarCtrl).Module.Assembly)

  ' Knowledge base properties
  Private m_oCheckedItem As UltraExplorerBarItem
  ''' <summary>
  ''' Count supplied by the host through InvalidDocCount; decides whether the Valid or the Invalid
  ''' label is shown in the folder view.
  ''' </summary>
  Private m_nInvalidDocCount As Integer = 0

  ''' <summary>
  ''' Image indices chosen in closed/open pairs by SetTrainingFolderItemIcons from a folder's
  ''' default and excluded flags.
  ''' </summary>
  Private Const IMG_OPENFOLDER_EXCLUDED As Integer = 11
  Private Const IMG_FOLDER_EXCLUDED As Integer = 10

  Private Const IMG_OPENFOLDER_DEFAULT As Integer = 9
  Private Const IMG_FOLDER_DEFAULT As Integer = 8

  Private Const IMG_OPENFOLDER_DEFAULT_EXCLUDED As Integer = 7
  Private Const IMG_FOLDER_DEFAULT_EXCLUDED As Integer = 6

  Private Const IMG_OPENFOLDER As Integer = 13
  Private Const IMG_FOLDER As Integer = 12

  Private Const IMG_DEFAULT As Integer = 15
  Private Const IMG_EXCLUDED As Integer = 16

  ''' <summary>
  ''' Used with ImageList1 directly, so the knowledge-base entry gets an Image object rather than an
  ''' index.
  ''' </summary>
  Private Const IMG_KNOWLEDGEBASE As Integer = 14

  ''' <summary>
  ''' Cached answers for the host, set by RefreshTrainFolderTasks, UpdateKBDetails, UpdateKBFolders
  ''' and InitializeTrainingSet; each holds the value from the last of these that set it.
  ''' </summary>
  Private m_AllowRename As Boolean
  Private m_AllowDelete As Boolean
  Private m_AllowDeleteKnowledgeBase As Boolean
  Private m_AllowLicensing As Boolean
  Private m_AllowGenerateLicense As Boolean
  Private m_AllowActivateLicense As Boolean
  ''' <summary>
  ''' m_IsDefault and m_IsExcluded describe the checked folder as of the last
  ''' RefreshTrainFolderTasks; OnSetDefaultTrainingFolder and OnDeleteTrainingFolder read them
  ''' instead of checking the disk again.
  ''' </summary>
  Private m_IsDefault As Boolean
  Private m_IsExcluded As Boolean
  Private m_KnowledgeType As eKnowledgeType = eKnowledgeType.KnowledgeBase

  ''' <summary>
  ''' Directory holding the training folders of m_oClass, set by InitializeTrainingSet; every folder
  ''' path here is this path, a backslash and an item Tag.
  ''' </summary>
  Private m_sTrainingBasePath As String
  Private m_nKBCount As Integer

  ''' <summary>
  ''' Both are assigned only in InitializeTrainingSet; any method reading a member of them before
  ''' that throws a NullReferenceException.
  ''' </summary>
  Private m_oClass As CscClass
  Private m_oProject As CscProject

#End Region

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    Localize()
  End Sub

#Region " Events "

  ''' <summary>
  ''' Validates a folder rename and carries it out on disk before the item leaves edit mode.
  ''' Unchanged name or no checked folder: nothing happens. Empty or invalid name: the editor text
  ''' reverts to the old folder name. Otherwise the directory is moved, e.g. "Batch1" to "Batch2"
  ''' moves base\Batch1 to base\Batch2.
  ''' </summary>
  Private Sub uebKnowledge_ItemExitingEditMode(ByVal sender As Object, _
                                               ByVal e As CancelableItemExitingEditModeEventArgs) Handles uebKnowledge.ItemExitingEditMode
    ' Only training-folder items are renamed; in the knowledge-base view m_oCheckedItem is
    ' Nothing.
    If m_oCheckedItem Is Nothing Then Exit Sub

    ' Comparing keys rather than text catches an edit that keeps the same name, so no move of a
    ' folder onto itself is attempted.
    If e.Item.Key = GetTrainFolderKey(e.EditedText) Then Exit Sub

    If Len(e.EditedText) = 0 Then
      ' Reverting puts back the name taken from the item key, so ItemExitedEditMode writes the old
      ' name back into Tag and Key.
      e.EditedText = GetTrainFolder(e.Item)
      Exit Sub
    End If

    If Not IsValidFolderName(e.EditedText) Then
      MsgBox(m_oResMgr.GetString("InvalidFolderName"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
      e.EditedText = GetTrainFolder(e.Item)
      Exit Sub
    End If

    ' rename directory
    Dim sOldTrnFolder As String = m_sTrainingBasePath & "\" & CStr(e.Item.Tag)
    Dim sNewTrnFolder As String = m_sTrainingBasePath & "\" & e.EditedText
    ' Must be read before the move, since IsTrainFolderDefault compares against the class setting
    ' that still holds the old name.
    Dim bWasDefault As Boolean = IsTrainFolderDefault(e.Item.Tag)

    Try
      Directory.Move(sOldTrnFolder, sNewTrnFolder)

      ' if the current trainset was the default folder, set the new name in
      ' class properties
      If bWasDefault Then
        ' The class keeps only the folder name, so GetFileName strips the base path again.
        m_oClass.DefaultTrainingFolder = Path.GetFileName(sNewTrnFolder)
        RaiseEvent ProjectChanged()
      End If
    Catch ex As Exception
      Dim sMsg As String = String.Format(m_oResMgr.GetString("ErrorFailedRenameTrainingFolder"), e.Item.Tag, ex.Message)
      MessageBox.Show(sMsg, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      ' On failure the text reverts so Tag and Key, rebuilt from it afterwards, still match the
      ' directory on disk.
      e.EditedText = GetTrainFolder(e.Item)
    End Try
  End Sub

  ''' <summary>
  ''' Runs after every edit, accepted or reverted, and makes Tag and Key follow the final text.
  ''' Unchecking and checking again fires ItemCheckStateChanged, which refreshes details and tasks
  ''' for the renamed folder and raises OnShowTrainFolders with the new name.
  ''' </summary>
  Private Sub uebKnowledge_ItemExitedEditMode(ByVal sender As Object, ByVal e As ItemEventArgs) _
      Handles uebKnowledge.ItemExitedEditMode
    e.Item.Tag = e.Item.Text
    e.Item.Key = GetTrainFolderKey(e.Item.Text)
    e.Item.Checked = False
    e.Item.Checked = True
  End Sub

  ''' <summary>
  ''' Folder items display "name (count)" from SetTrainingItemCounter; putting the plain name from
  ''' Tag into the text lets the user edit the name alone.
  ''' </summary>
  Private Sub uebKnowledge_ItemEnteringEditMode(ByVal sender As Object, _
                                                ByVal e As CancelableItemEventArgs) Handles uebKnowledge.ItemEnteringEditMode
    If Not e.Item.Tag Is Nothing Then
      e.Item.Text = CStr(e.Item.Tag)
    End If
  End Sub

  ''' <summary>
  ''' Knowledge-base tasks are passed to the host as events, while training-folder tasks are handled
  ''' in this control. Keys not listed, such as the list entries themselves, fall through and do
  ''' nothing here.
  ''' </summary>
  Private Sub uebKnowledge_ItemClick(ByVal sender As Object, ByVal e As ItemEventArgs) Handles uebKnowledge.ItemClick
    ' Triggers the according action
    Select Case e.Item.Key
      Case "CreateKnowledgeBase"
        RaiseEvent OnCreateKnowledgeBase()

      Case "ImportKnowledgeBase"
        RaiseEvent OnImportKnowledgeBase()

      Case "DeleteKnowledgeBase"
        RaiseEvent OnDeleteKnowledgeBase()

      Case "DisplayLicense"
        RaiseEvent OnDisplayLicense()

      Case "InsertLicense"
        RaiseEvent OnInsertLicense()

      Case "GenerateLicense"
        RaiseEvent OnGenerateLicense()

      Case "NewTrainFolder"
        OnNewTrainingFolder()

      Case "SetAsDefault"
        OnSetDefaultTrainingFolder()

      Case "ExcludeFromTraining"
        OnExcludeFolderFromTraining(True)

      Case "IncludeForTraining"
        OnExcludeFolderFromTraining(False)

      Case "Rename"
        OnRenameTrainingFolder()

      Case "DeleteTrainFolder"
        OnDeleteTrainingFolder()
    End Select
  End Sub

  ''' <summary>
  ''' Only an item becoming checked does work; the item losing its check is ignored. The
  ''' KnowledgeBases entry selects the knowledge-base view, and any other checked item is treated as
  ''' a training folder.
  ''' </summary>
  Private Sub uebKnowledge_ItemCheckStateChanged(ByVal sender As Object, _
                                                 ByVal e As ItemEventArgs) Handles uebKnowledge.ItemCheckStateChanged
    Select Case e.Item.Key
      Case "KnowledgeBases"
        If e.Item.Checked = True Then
          ' Create, import and delete stay visible but are disabled when the project is read-only.
          Dim bCanEdit As DefaultableBoolean
          If m_oProject.ReadOnly Then
            bCanEdit = DefaultableBoolean.False
          Else
            bCanEdit = DefaultableBoolean.True
          End If
          Dim oDetailsGroup As UltraExplorerBarGroup = uebKnowledge.Groups("Details")
          oDetailsGroup.Items("TrainFolderPath").Visible = False
          oDetailsGroup.Items("TrainFolderDocumentCount").Visible = False
          oDetailsGroup.Items("TrainFolderExcluded").Visible = False
          oDetailsGroup.Items("TrainFolderDefault").Visible = False
          oDetailsGroup.Items("Valid").Visible = False
          oDetailsGroup.Items("Invalid").Visible = False

          oDetailsGroup.Items("Owner").Visible = True
          oDetailsGroup.Items("DocCount").Visible = True
          oDetailsGroup.Items("Algorithm").Visible = True
          oDetailsGroup.Items("Description").Visible = True
          oDetailsGroup.Items("Date").Visible = True
          oDetailsGroup.Items("Type").Visible = True
          oDetailsGroup.Items("Filename").Visible = True
          oDetailsGroup.Items("WriteProtection").Text = m_oResMgr.GetString("DetailKBWriteProtected")
          ' The write-protection notice appears only for a read-only project, with text specific
          ' to this view.
          oDetailsGroup.Items("WriteProtection").Visible = m_oProject.ReadOnly

          Dim oTaskGroup As UltraExplorerBarGroup = uebKnowledge.Groups("Tasks")
          oTaskGroup.Items("NewTrainFolder").Visible = False
          oTaskGroup.Items("SetAsDefault").Visible = False
          oTaskGroup.Items("ExcludeFromTraining").Visible = False
          oTaskGroup.Items("IncludeForTraining").Visible = False
          oTaskGroup.Items("Rename").Visible = False
          oTaskGroup.Items("DeleteTrainFolder").Visible = False
          oTaskGroup.Items("CreateKnowledgeBase").Visible = True
          oTaskGroup.Items("ImportKnowledgeBase").Visible = True
          oTaskGroup.Items("DeleteKnowledgeBase").Visible = True

          oTaskGroup.Items("CreateKnowledgeBase").Settings.Enabled = bCanEdit
          oTaskGroup.Items("ImportKnowledgeBase").Settings.Enabled = bCanEdit
          oTaskGroup.Items("DeleteKnowledgeBase").Settings.Enabled = bCanEdit

          oTaskGroup.Items("Separator").Visible = False
          oTaskGroup.Items("DisplayLicense").Visible = False
          oTaskGroup.Items("InsertLicense").Visible = False
          oTaskGroup.Items("GenerateLicense").Visible = False
          oTaskGroup.Items("NewTrainFolder").Settings.Enabled = bCanEdit

          ' Clearing the checked folder makes every folder task and the rename handlers do nothing
          ' until a folder is checked again.
          m_oCheckedItem = Nothing
          m_KnowledgeType = eKnowledgeType.KnowledgeBase
          RaiseEvent OnShowKnowledgeBases()
        End If

      Case Else
        If e.Item.Checked = True Then
          Dim oDetailsGroup As UltraExplorerBarGroup = uebKnowledge.Groups("Details")
          oDetailsGroup.Items("TrainFolderPath").Visible = e.Item.Checked
          oDetailsGroup.Items("TrainFolderDocumentCount").Visible = e.Item.Checked
          oDetailsGroup.Items("Owner").Visible = False
          oDetailsGroup.Items("DocCount").Visible = False
          oDetailsGroup.Items("Algorithm").Visible = False
          oDetailsGroup.Items("Description").Visible = False
          oDetailsGroup.Items("Date").Visible = False
          oDetailsGroup.Items("Type").Visible = False
          oDetailsGroup.Items("State").Visible = False
          oDetailsGroup.Items("Filename").Visible = False
          ' Chooses between the Valid and Invalid labels from the count last stored through
          ' InvalidDocCount.
          If m_nInvalidDocCount = 0 Then
            oDetailsGroup.Items("Invalid").Visible = False
            oDetailsGroup.Items("Valid").Visible = True
          Else
            oDetailsGroup.Items("Invalid").Visible = True
            oDetailsGroup.Items("Valid").Visible = False
          End If
          oDetailsGroup.Items("WriteProtection").Text = m_oResMgr.GetString("DetailTrainFolderWriteProtected")
          oDetailsGroup.Items("WriteProtection").Visible = m_oProject.ReadOnly

          Dim oTaskGroup As UltraExplorerBarGroup = uebKnowledge.Groups("Tasks")
          oTaskGroup.Items("CreateKnowledgeBase").Visible = False
          oTaskGroup.Items("ImportKnowledgeBase").Visible = False
          oTaskGroup.Items("DeleteKnowledgeBase").Visible = False
          oTaskGroup.Items("Separator").Visible = False
          oTaskGroup.Items("DisplayLicense").Visible = False
          oTaskGroup.Items("InsertLicense").Visible = False
          oTaskGroup.Items("GenerateLicense").Visible = False

          ' m_oCheckedItem, the folder item that every folder task works on, must be set before
          ' the two refresh calls, because RefreshTrainFolderTasks does nothing while it is
          ' Nothing.
          m_oCheckedItem = e.Item
          m_KnowledgeType = eKnowledgeType.TrainFolder
          RefreshTrainFolderProperties(e.Item)
          RefreshTrainFolderTasks(e.Item)

          ' The Tag, not the key, is passed, so the host receives the bare folder name.
          RaiseEvent OnShowTrainFolders(CStr(e.Item.Tag))
        End If
    End Select
  End Sub

  ''' <summary>
  ''' Item captions are set here; group captions were set by Localize in the constructor. The Valid
  ''' label starts hidden until the folder view or InvalidDocCount shows it.
  ''' </summary>
  Private Sub ctlKnowledgeBaseExBarCtrl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles MyBase.Load
    uebKnowledge.Groups("Tasks").Items("CreateKnowledgeBase").Text = m_oResMgr.GetString("TaskCreateKnowledgeBase")
    uebKnowledge.Groups("Tasks").Items("ImportKnowledgeBase").Text = m_oResMgr.GetString("TaskImportKnowledgeBase")
    uebKnowledge.Groups("Tasks").Items("DeleteKnowledgeBase").Text = m_oResMgr.GetString("TaskDeleteKnowledgeBase")
    uebKnowledge.Groups("Tasks").Items("DisplayLicense").Text = m_oResMgr.GetString("TaskDisplayLicense")
    uebKnowledge.Groups("Tasks").Items("InsertLicense").Text = m_oResMgr.GetString("TaskInsertLicense")
    uebKnowledge.Groups("Tasks").Items("GenerateLicense").Text = m_oResMgr.GetString("TaskGenerateLicense")
    uebKnowledge.Groups("Tasks").Items("NewTrainFolder").Text = m_oResMgr.GetString("TaskNewTrainingFolder")
    uebKnowledge.Groups("Tasks").Items("SetAsDefault").Text = m_oResMgr.GetString("TaskSetAsDefault")
    uebKnowledge.Groups("Tasks").Items("ExcludeFromTraining").Text = m_oResMgr.GetString("TaskExcludeFromTraining")
    uebKnowledge.Groups("Tasks").Items("IncludeForTraining").Text = m_oResMgr.GetString("TaskIncludeForTraining")
    uebKnowledge.Groups("Tasks").Items("Rename").Text = m_oResMgr.GetString("TaskRename")
    uebKnowledge.Groups("Tasks").Items("DeleteTrainFolder").Text = m_oResMgr.GetString("TaskDeleteTrainFolder")
    uebKnowledge.Groups("Details").Items("TrainFolderDefault").Text = m_oResMgr.GetString("DetailsDefault")
    uebKnowledge.Groups("Details").Items("TrainFolderExcluded").Text = m_oResMgr.GetString("DetailsExcluded")
    uebKnowledge.Groups("Details").Items("Valid").Text = m_oResMgr.GetString("LabelValid")
    uebKnowledge.Groups("Details").Items("Valid").Visible = False
  End Sub

  ''' <summary>
  ''' When the control becomes visible with nothing checked in the list, the knowledge-base entry is
  ''' checked, which fires ItemCheckStateChanged and so shows that view.
  ''' </summary>
  Private Sub ctlKnowledgeBaseExBarCtrl_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles MyBase.VisibleChanged
    If Me.Visible = True Then
      If uebKnowledge.Groups("KnowledgeGroups").CheckedItem Is Nothing Then
        Dim oKItem As UltraExplorerBarItem = uebKnowledge.Groups("KnowledgeGroups").Items("KnowledgeBases")
        oKItem.Checked = True
      End If
    End If
  End Sub

#End Region

#Region "Properties"

  ''' <summary>
  ''' Browsable(False) keeps these run-time values out of the designer's property grid.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property KnowledgeType() As eKnowledgeType
    Get
      Return m_KnowledgeType
    End Get
  End Property
  ''' <summary>
  ''' AllowRename and AllowDelete are set together by RefreshTrainFolderTasks and are False for the
  ''' default folder.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property AllowRename() As Boolean
    Get
      Return m_AllowRename
    End Get
  End Property

  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property AllowDelete() As Boolean
    Get
      Return m_AllowDelete
    End Get
  End Property

  ''' <summary>
  ''' False in the folder view and in the summary view; in the single-file view it is True unless
  ''' the project is read-only.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property AllowDeleteKnowledgeBase() As Boolean
    Get
      Return m_AllowDeleteKnowledgeBase
    End Get
  End Property

  ''' <summary>
  ''' Mirrors the project's writable state as of the last InitializeTrainingSet.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property AllowLicensing() As Boolean
    Get
      Return m_AllowLicensing
    End Get
  End Property

  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property IsDefault() As Boolean
    Get
      Return m_IsDefault
    End Get
  End Property

  <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property IsExcluded() As Boolean
    Get
      Return m_IsExcluded
    End Get
  End Property

  ''' <summary>
  ''' Setting the count updates the Details labels at once: zero shows Valid, any other value shows
  ''' Invalid with the number, e.g. 3 gives the LabelInvalid text, a space and 3.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
  Public Property InvalidDocCount() As Integer
    Get
      Return m_nInvalidDocCount
    End Get

    Set(ByVal Value As Integer)
      m_nInvalidDocCount = Value

      Dim oDetailsGroup As UltraExplorerBarGroup = uebKnowledge.Groups("Details")
      If m_nInvalidDocCount = 0 Then
        oDetailsGroup.Items("Valid").Visible = True
        oDetailsGroup.Items("Invalid").Visible = False
      Else
        oDetailsGroup.Items("Valid").Visible = False
        oDetailsGroup.Items("Invalid").Text = m_oResMgr.GetString("LabelInvalid") & " " & m_nInvalidDocCount.ToString
        oDetailsGroup.Items("Invalid").Visible = True
      End If
    End Set
  End Property

#End Region

#Region "Functions / Methods"

  ''' <summary>
  ''' Rejects a name containing any of the nine characters \ / : * ? " &lt; &gt; |. Example: "Batch
  ''' 1" passes, "A/B" fails.
  ''' </summary>
  Private Function IsValidFolderName(ByVal FolderName As String) As Boolean
    Dim chInvalidFolderChars As Char()
    chInvalidFolderChars = "\/:*?""<>|".ToCharArray()
    If FolderName.IndexOfAny(chInvalidFolderChars) = -1 Then Return True
    Return False
  End Function

  ''' <summary>
  ''' Rebuilds the list from disk while keeping the user's place: the checked folder key is
  ''' remembered, the list is rebuilt, and that key is checked again if the folder still exists,
  ''' otherwise the default folder is. In the knowledge-base view the default folder is checked,
  ''' since m_oCheckedItem is Nothing there.
  ''' </summary>
  Public Sub OnRefreshTrainingSet()
    Dim sCheckedTrnSet As String

    If Not m_oCheckedItem Is Nothing Then
      sCheckedTrnSet = m_oCheckedItem.Key
    Else
      sCheckedTrnSet = GetTrainFolderKey(DEFAULT_TRAINFOLDER)
    End If

    ' InitializeTrainingSet clears the group and checks the knowledge-base entry, so the selection
    ' has to be saved before and applied again after.
    InitializeTrainingSet(m_oProject, m_oClass)

    If uebKnowledge.Groups("KnowledgeGroups").Items.Exists(sCheckedTrnSet) = False Then
      sCheckedTrnSet = GetTrainFolderKey(DEFAULT_TRAINFOLDER)
    End If

    uebKnowledge.Groups("KnowledgeGroups").Items(sCheckedTrnSet).Checked = True
  End Sub

  ''' <summary>
  ''' Creates a folder on disk under an unused name, adds its item and puts it straight into rename
  ''' mode, so the rename handlers settle the final name.
  ''' </summary>
  Public Sub OnNewTrainingFolder()
    Dim oKGroup As UltraExplorerBarGroup

    oKGroup = uebKnowledge.Groups("KnowledgeGroups")
    ' The list group is made active so the new item is visible for editing.
    If uebKnowledge.ActiveGroup Is Nothing OrElse uebKnowledge.ActiveGroup.Key <> "KnowledgeGroups" Then
      uebKnowledge.Groups("KnowledgeGroups").Active = True
    End If

    Dim sNewTrnFolder As String = m_oResMgr.GetString("NewTrainingFolder")
    Dim nCounter As Integer = 0
    ' Name search: the resource name first, then that name with 0, 1, 2 and so on appended.
    ' Example: if the base name and base0 are both taken, base1 is used. Only existing list items
    ' are checked, not directories on disk.
    While oKGroup.Items.Exists(GetTrainFolderKey(sNewTrnFolder))
      sNewTrnFolder = m_oResMgr.GetString("NewTrainingFolder") & nCounter.ToString
      nCounter += 1
    End While

    Dim sNewTrnFolderPath As String = Nothing
    Try
      sNewTrnFolderPath = m_sTrainingBasePath & "\" & sNewTrnFolder
      Directory.CreateDirectory(sNewTrnFolderPath)
    Catch ex As Exception
      Dim sMsg As String = String.Format(m_oResMgr.GetString("ErrorFailedCreateTrainingFolder"), _
                                         sNewTrnFolderPath, ex.Message)
      MessageBox.Show(sMsg, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      ' Nothing is added to the list when creating the directory fails.
      Exit Sub
    End Try

    Dim oKnowledgeFolderItem As UltraExplorerBarItem

    oKnowledgeFolderItem = oKGroup.Items.Add(GetTrainFolderKey(sNewTrnFolder), sNewTrnFolder)
    ' Setting m_oCheckedItem lets the rename handlers accept the edit even though the new item was
    ' never checked.
    m_oCheckedItem = oKnowledgeFolderItem

    SetTrainingFolderItemIcons(oKnowledgeFolderItem, False, False)
    oKnowledgeFolderItem.Tag = sNewTrnFolder
    uebKnowledge.Refresh()
    ' Rename starts in-place editing, which runs through ItemEnteringEditMode and the two exit
    ' handlers.
    oKnowledgeFolderItem.Rename()
  End Sub

  ''' <summary>
  ''' Starts in-place editing of the checked folder; the disk rename happens when editing ends.
  ''' </summary>
  Public Sub OnRenameTrainingFolder()
    If Not (m_oCheckedItem Is Nothing) Then
      m_oCheckedItem.Rename()
    End If
  End Sub

  ''' <summary>
  ''' After confirmation, deletes the checked folder with all its content, rebuilds the list and
  ''' checks the default folder item. If the deleted folder was the class default, the checked
  ''' default item is made the default again through OnSetDefaultTrainingFolder.
  ''' </summary>
  Public Sub OnDeleteTrainingFolder()
    Dim bWasDefault As Boolean = False

    If Not (m_oCheckedItem Is Nothing) Then
      Dim sMsg As String

      ' bring up a warning before deleting the currently selected training folder
      sMsg = String.Format(m_oResMgr.GetString("WarningDeleteTrainingFolder"), m_oCheckedItem.Tag)
      ' Button2 makes No the preselected answer.
      Select Case MessageBox.Show(sMsg, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, _
                                  MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        Case Windows.Forms.DialogResult.Yes
          ' set flag true, if the currently selected training folder is the defaulted training folder

          If IsTrainFolderDefault(m_oCheckedItem.Tag) Then bWasDefault = True

          ' remove the according directory (including its content) from the file system

          Dim sDelTrnFolder As String = m_sTrainingBasePath & "\" & CStr(m_oCheckedItem.Tag)

          Try
            Directory.Delete(sDelTrnFolder, True)

            ' reset the default training folder name by setting it to an empty string
            ' only if the currently selected training folder was set as default
            Try
              ' Uses m_IsDefault from the last RefreshTrainFolderTasks; an error while clearing
              ' the class setting is ignored.
              If m_IsDefault Then m_oClass.DefaultTrainingFolder = DEFAULT_TRAINFOLDER
            Catch ex As Exception
            End Try
          Catch ex As Exception
            sMsg = String.Format(m_oResMgr.GetString("ErrorFailedDeleteTrainingFolder"), sDelTrnFolder, ex.Message)
            MessageBox.Show(sMsg, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          End Try

          ' re-initialize the knowledge bases pane
          InitializeTrainingSet(m_oProject, m_oClass)

          ' check the default training folder item of the knowledge pane
          uebKnowledge.Groups("KnowledgeGroups").Items(GetTrainFolderKey(DEFAULT_TRAINFOLDER)).Checked = True

          ' if the deleted training folder was the default training
          ' folder, make the checked default training folder item the default
          If bWasDefault Then OnSetDefaultTrainingFolder()
      End Select
    End If
  End Sub

  ''' <summary>
  ''' Excluding a folder creates an empty TrainingExclude.lck file in it and including deletes that
  ''' file; IsTrainFolderExcluded only tests whether the file exists. The icon keeps the folder's
  ''' default state, and details and tasks are refreshed so Exclude and Include swap places.
  ''' </summary>
  Public Sub OnExcludeFolderFromTraining(ByVal bExclude As Boolean)
    Try

      If Not (m_oCheckedItem Is Nothing) Then
        Dim sTrnExcludePath As String = m_sTrainingBasePath & "\" & CStr(m_oCheckedItem.Tag) & "\TrainingExclude.lck"
        Dim bWasDefault As Boolean = IsTrainFolderDefault(m_oCheckedItem.Tag)

        If bExclude Then
          ' CreateText creates or overwrites the file; closing it at once leaves an empty marker.
          Dim fout As StreamWriter = File.CreateText(sTrnExcludePath)
          fout.Close()
          fout = Nothing
        Else
          ' File.Delete raises no error when only the marker file itself is absent.
          File.Delete(sTrnExcludePath)
        End If

        SetTrainingFolderItemIcons(m_oCheckedItem, bWasDefault, bExclude)

        RefreshTrainFolderProperties(m_oCheckedItem)
        RefreshTrainFolderTasks(m_oCheckedItem)
      End If
    Catch ex As Exception
      ' Any file error is shown through the shared error dialog, and the icons stay as they were
      ' because they are set only after the file step.
      Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
    End Try
  End Sub

  ''' <summary>
  ''' Moves the default mark to the checked folder: the old default item, if it is still in the
  ''' list, gets its non-default icon back, the checked item gets the default icon, and its Tag is
  ''' stored as the class's DefaultTrainingFolder.
  ''' </summary>
  Public Sub OnSetDefaultTrainingFolder()
    Dim bExcluded As Boolean
    Dim oKnowledgeFolderItem As UltraExplorerBarItem
    Dim sDefaultTarget As String
    Try
      If Not (m_oCheckedItem Is Nothing) Then
        sDefaultTarget = m_oClass.DefaultTrainingFolder
        If uebKnowledge.Groups("KnowledgeGroups").Items.Exists(GetTrainFolderKey(sDefaultTarget)) Then
          oKnowledgeFolderItem = uebKnowledge.Groups("KnowledgeGroups").Items(GetTrainFolderKey(sDefaultTarget))
          bExcluded = IsTrainFolderExcluded(oKnowledgeFolderItem.Tag)
          ' The old default's excluded state is read from disk, since m_IsExcluded describes only
          ' the checked item.
          SetTrainingFolderItemIcons(oKnowledgeFolderItem, False, bExcluded)
        End If

        ' Relies on m_IsExcluded being current for m_oCheckedItem, which the last
        ' RefreshTrainFolderTasks ensured.
        SetTrainingFolderItemIcons(m_oCheckedItem, True, m_IsExcluded)
        m_oClass.DefaultTrainingFolder = m_oCheckedItem.Tag

        ' triggering the ProjectChanged event because the DefaultTrainingFolder property of the class is changed
        RaiseEvent ProjectChanged()

        ' Refreshing hides Set As Default, since the checked folder is now the default.
        RefreshTrainFolderProperties(m_oCheckedItem)
        RefreshTrainFolderTasks(m_oCheckedItem)
      End If
    Catch ex As Exception
      Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
    End Try
  End Sub

  ''' <summary>
  ''' Picks a closed and an open image index from the two flags; the open one goes to the active
  ''' appearance. Example: default and excluded gives IMG_FOLDER_DEFAULT_EXCLUDED and
  ''' IMG_OPENFOLDER_DEFAULT_EXCLUDED; neither flag gives IMG_FOLDER and IMG_OPENFOLDER.
  ''' </summary>
  Private Sub SetTrainingFolderItemIcons(ByVal FolderItem As UltraExplorerBarItem, _
                                         ByVal bDefaultFolder As Boolean, ByVal bExcludedFolder As Boolean)
    Dim nNormalImgIndex As Integer
    Dim nOpenImgIndex As Integer

    If bExcludedFolder = False Then
      If bDefaultFolder = False Then
        nNormalImgIndex = IMG_FOLDER
        nOpenImgIndex = IMG_OPENFOLDER
      Else
        nNormalImgIndex = IMG_FOLDER_DEFAULT
        nOpenImgIndex = IMG_OPENFOLDER_DEFAULT
      End If
    Else
      If bDefaultFolder = False Then
        nNormalImgIndex = IMG_FOLDER_EXCLUDED
        nOpenImgIndex = IMG_OPENFOLDER_EXCLUDED
      Else
        nNormalImgIndex = IMG_FOLDER_DEFAULT_EXCLUDED
        nOpenImgIndex = IMG_OPENFOLDER_DEFAULT_EXCLUDED
      End If
    End If
    FolderItem.Settings.AppearancesSmall.Appearance.Image = nNormalImgIndex
    FolderItem.Settings.AppearancesSmall.ActiveAppearance.Image = nOpenImgIndex
  End Sub

  ''' <summary>
  ''' Shows the folder tasks that fit the checked folder and enables them only for a writable
  ''' project. The default folder can be neither renamed nor deleted, Set As Default is hidden for
  ''' the current default, and exactly one of Exclude and Include is shown. Also refreshes
  ''' m_IsDefault and m_IsExcluded for the other folder tasks.
  ''' </summary>
  Private Sub RefreshTrainFolderTasks(ByVal oKItem As UltraExplorerBarItem)
    ' Does nothing in the knowledge-base view. The rename and delete test reads m_oCheckedItem
    ' while the default and excluded flags read oKItem; every caller passes the checked item.
    If Not (m_oCheckedItem Is Nothing) Then
      Dim oTaskGroup As UltraExplorerBarGroup

      oTaskGroup = uebKnowledge.Groups("Tasks")
      Dim bCanEdit As DefaultableBoolean
      If m_oProject.ReadOnly Then
        bCanEdit = DefaultableBoolean.False
      Else
        bCanEdit = DefaultableBoolean.True
      End If

      oTaskGroup.Items("NewTrainFolder").Settings.Enabled = bCanEdit

      If CStr(m_oCheckedItem.Tag) <> DEFAULT_TRAINFOLDER Then
        m_AllowRename = True
        m_AllowDelete = True
      Else
        m_AllowRename = False
        m_AllowDelete = False
      End If
      oTaskGroup.Items("NewTrainFolder").Visible = True
      oTaskGroup.Items("NewTrainFolder").Settings.Enabled = bCanEdit

      oTaskGroup.Items("Rename").Visible = m_AllowRename
      oTaskGroup.Items("DeleteTrainFolder").Visible = m_AllowDelete
      oTaskGroup.Items("Rename").Settings.Enabled = bCanEdit
      oTaskGroup.Items("DeleteTrainFolder").Settings.Enabled = bCanEdit

      m_IsDefault = IsTrainFolderDefault(oKItem.Tag)
      oTaskGroup.Items("SetAsDefault").Visible = Not m_IsDefault
      oTaskGroup.Items("SetAsDefault").Settings.Enabled = bCanEdit

      m_IsExcluded = IsTrainFolderExcluded(oKItem.Tag)
      oTaskGroup.Items("ExcludeFromTraining").Visible = Not m_IsExcluded
      oTaskGroup.Items("IncludeForTraining").Visible = m_IsExcluded
      oTaskGroup.Items("ExcludeFromTraining").Settings.Enabled = bCanEdit
      oTaskGroup.Items("IncludeForTraining").Settings.Enabled = bCanEdit

      m_AllowDeleteKnowledgeBase = False
    End If

  End Sub

  ''' <summary>
  ''' Fills the folder view of the Details group: default and excluded flags, full path and the
  ''' number of .xdc files. Example: Tag "Batch1" with 12 such files shows the base path plus
  ''' \Batch1 and a count of 12; a missing folder shows -1.
  ''' </summary>
  Private Sub RefreshTrainFolderProperties(ByVal oKItem As UltraExplorerBarItem)
    Dim oDetailsGroup As UltraExplorerBarGroup = uebKnowledge.Groups("Details")
    Dim bExcludeFolder As Boolean = IsTrainFolderExcluded(oKItem.Tag)
    Dim bIsDefault As Boolean = IsTrainFolderDefault(oKItem.Tag)

    oDetailsGroup.Items("TrainFolderExcluded").Visible = bExcludeFolder
    oDetailsGroup.Items("TrainFolderDefault").Visible = bIsDefault

    Dim sFolder As String = m_sTrainingBasePath & "\" & CStr(oKItem.Tag)
    oDetailsGroup.Items("TrainFolderPath").Text = m_oResMgr.GetString("LabelPath") & " " & sFolder

    Dim nDocCount As Integer
    nDocCount = GetDocumentCount(oKItem.Tag)
    oDetailsGroup.Items("TrainFolderDocumentCount").Visible = True
    oDetailsGroup.Items("TrainFolderDocumentCount").Text = m_oResMgr.GetString("LabelDocumentCount") & " " & nDocCount.ToString
    ' An empty folder hides the Invalid label; otherwise only its text is rebuilt from the stored
    ' invalid count, and its visibility stays as last set.
    If nDocCount = 0 Then
      oDetailsGroup.Items("Invalid").Visible = False
    Else
      oDetailsGroup.Items("Invalid").Text = m_oResMgr.GetString("LabelInvalid") & " " & m_nInvalidDocCount.ToString
    End If
    m_AllowDeleteKnowledgeBase = False
  End Sub

  ''' <summary>
  ''' Hides every item in all three groups, the list entries included; items are hidden, not
  ''' disabled.
  ''' </summary>
  Public Sub DisableAllTaskItems()
    Dim i As Integer
    Dim oGroup As UltraExplorerBarGroup

    oGroup = uebKnowledge.Groups("KnowledgeGroups")
    For i = 0 To oGroup.Items.Count - 1
      oGroup.Items(i).Visible = False
    Next

    oGroup = uebKnowledge.Groups("Details")
    For i = 0 To oGroup.Items.Count - 1
      oGroup.Items(i).Visible = False
    Next

    oGroup = uebKnowledge.Groups("Tasks")
    For i = 0 To oGroup.Items.Count - 1
      oGroup.Items(i).Visible = False
    Next
  End Sub

  ''' <summary>
  ''' Stores the project and class, then rebuilds the list: an optional class label, the
  ''' knowledge-base entry, the default folder, then one item per subdirectory, each captioned with
  ''' its .xdc count. Returns False without adding any of these entries when the base directory is
  ''' missing and the user declines to create it. Ends by checking the knowledge-base entry, which
  ''' switches the panel to that view.
  ''' </summary>
  Public Function InitializeTrainingSet(ByVal oProject As CscProject, ByVal oTrainClass As CscClass) As Boolean
    Dim sTrainFolder As String
    Dim bIsDefault, bIsExcluded As Boolean

    m_oProject = oProject
    m_oClass = oTrainClass
    ' Licensing actions are offered only for writable projects; UpdateKBDetails reads this flag.
    m_AllowLicensing = Not m_oProject.ReadOnly
    m_sTrainingBasePath = GetExtractionTrainingPath(oProject, oTrainClass, "")
    Dim oKGroup As UltraExplorerBarGroup

    oKGroup = uebKnowledge.Groups("KnowledgeGroups")
    oKGroup.Items.Clear()

    Dim oKItem As UltraExplorerBarItem

    ' Non-invoice projects get a bold, non-editable label naming the class being trained.
    If m_oProject.IsInvoiceProject = False Then
      oKItem = oKGroup.Items.Add("TrainClass", m_oResMgr.GetString("ClassForExtractionTraining") & ": " & m_oClass.Name)
      oKItem.Settings.Style = ItemStyle.Label
      oKItem.Settings.AllowEdit = DefaultableBoolean.False
      oKItem.Settings.UseDefaultImage = DefaultableBoolean.False
      oKItem.Settings.ReserveImageSpace = DefaultableBoolean.False
      oKItem.Settings.AppearancesSmall.Appearance.FontData.Bold = DefaultableBoolean.True
    End If

    Dim oBaseDir As DirectoryInfo = New DirectoryInfo(m_sTrainingBasePath)

    ' A missing base directory is offered for re-creation; Cancel returns False, leaving the list
    ' with at most the class label.
    If oBaseDir.Exists = False Then
      Dim sMsg As String = String.Format(m_oResMgr.GetString("ErrorRepairTrainingBaseFolder"), m_sTrainingBasePath)
      Dim eResult As MsgBoxResult

      eResult = MsgBox(sMsg, MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, m_IOEM.MsgBoxTitle)

      If eResult = MsgBoxResult.Ok Then
        Directory.CreateDirectory(m_sTrainingBasePath)
      Else
        Return False
      End If
    End If

    oKItem = oKGroup.Items.Add("KnowledgeBases", m_oResMgr.GetString("ItemKnowledgeBases"))
    oKItem.Settings.AppearancesSmall.Appearance.Image = ImageList1.Images(IMG_KNOWLEDGEBASE)

    sTrainFolder = m_oClass.DefaultTrainingFolder

    ' if the default training folder does not exist anymore, set the default training
    ' folder of the class to an empty folder
    If Len(sTrainFolder) > 0 Then
      ' A stored default whose directory no longer exists is reset, so the default folder item
      ' takes over the default mark.
      If Directory.Exists(GetExtractionTrainingPath(m_oProject, m_oClass, sTrainFolder)) = False Then
        m_oClass.DefaultTrainingFolder = DEFAULT_TRAINFOLDER
      End If
    End If

    ' The default folder item is added on every True return, so the key
    ' GetTrainFolderKey(DEFAULT_TRAINFOLDER) exists afterwards; OnRefreshTrainingSet and
    ' OnDeleteTrainingFolder rely on that.
    oKItem = oKGroup.Items.Add(GetTrainFolderKey(DEFAULT_TRAINFOLDER), m_oResMgr.GetString("DefaultTrainingGroup"))
    oKItem.Tag = DEFAULT_TRAINFOLDER
    bIsDefault = IsTrainFolderDefault(GetTrainFolder(oKItem))
    bIsExcluded = IsTrainFolderExcluded(DEFAULT_TRAINFOLDER)
    SetTrainingFolderItemIcons(oKItem, bIsDefault, bIsExcluded)
    RefreshTrainingItemCounter(oKItem.Tag)

    Dim oSubDir() As DirectoryInfo

    oSubDir = oBaseDir.GetDirectories()
    Dim n As Integer
    For n = 0 To oSubDir.GetLength(0) - 1
      ' Compared ignoring case so no second item with the default folder's key is added.
      If String.Compare(oSubDir(n).Name, DEFAULT_TRAINFOLDER, True) <> 0 Then
        oKItem = oKGroup.Items.Add(GetTrainFolderKey(oSubDir(n).Name), oSubDir(n).Name)
        oKItem.Tag = oSubDir(n).Name
        bIsDefault = IsTrainFolderDefault(oSubDir(n).Name)
        bIsExcluded = IsTrainFolderExcluded(oSubDir(n).Name)
        SetTrainingFolderItemIcons(oKItem, bIsDefault, bIsExcluded)
        RefreshTrainingItemCounter(oKItem.Tag)
      End If
    Next
    uebKnowledge.Groups("KnowledgeGroups").Items("KnowledgeBases").Checked = True
    Return True
  End Function

  ''' <summary>
  ''' A folder counts as excluded when TrainingExclude.lck exists in it; for a zero-length name the
  ''' marker is looked for directly in the base directory. Example: "Batch1" checks
  ''' base\Batch1\TrainingExclude.lck.
  ''' </summary>
  Private Function IsTrainFolderExcluded(ByVal FolderName As String) As Boolean
    Dim sTrainFolder As String
    If Len(FolderName) > 0 Then
      sTrainFolder = m_sTrainingBasePath & "\" & FolderName & "\" & "TrainingExclude.lck"
    Else
      sTrainFolder = m_sTrainingBasePath & "\" & "TrainingExclude.lck"
    End If
    Return File.Exists(sTrainFolder)
  End Function

  ''' <summary>
  ''' Compares ignoring case, so "batch1" matches a stored default "Batch1". The second clause also
  ''' covers a DefaultTrainingFolder of Nothing, which String.Compare does not treat as equal to a
  ''' zero-length name but Len counts as length 0.
  ''' </summary>
  Private Function IsTrainFolderDefault(ByVal FolderName As String) As Boolean
    If (String.Compare(m_oClass.DefaultTrainingFolder, FolderName, True) = 0) OrElse _
       (Len(FolderName) = 0 AndAlso Len(m_oClass.DefaultTrainingFolder) = 0) Then
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Builds the list caption from the folder name taken from the key and the count; the default
  ''' folder uses the DefaultTrainingGroup resource text. Example: "Batch1" with 12 gives "Batch1
  ''' (12)", and a negative count from a missing folder gives "Batch1 (?)".
  ''' </summary>
  Private Sub SetTrainingItemCounter(ByVal oItem As UltraExplorerBarItem, ByVal DocCount As Integer)
    Dim sText As String
    Dim sFolder As String
    Dim sBaseName As String

    sFolder = GetTrainFolder(oItem)
    If Len(sFolder) = 0 Then
      sBaseName = m_oResMgr.GetString("DefaultTrainingGroup")
    Else
      sBaseName = sFolder
    End If

    If DocCount < 0 Then
      sText = sBaseName & " " & "(?)"
    Else
      sText = String.Format("{0} ({1})", sBaseName, DocCount)
    End If

    oItem.Text = sText
  End Sub

  ''' <summary>
  ''' Inverse of GetTrainFolderKey: "TrainFolder_Batch1" gives "Batch1". Reads the key, not Tag, so
  ''' it returns the name the item had when its key was last set.
  ''' </summary>
  Private Function GetTrainFolder(ByVal oItem As UltraExplorerBarItem) As String
    Dim sFolder As String

    sFolder = oItem.Key

    ' cutout 'TrainFolder_'-prefix
    sFolder = sFolder.Replace("TrainFolder_", "")

    Return sFolder
  End Function
  ''' <summary>
  ''' Item keys are the folder name with a "TrainFolder_" prefix, e.g. "Batch1" gives
  ''' "TrainFolder_Batch1" and the default folder "" gives "TrainFolder_".
  ''' </summary>
  Private Function GetTrainFolderKey(ByVal sFolder As String) As String
    Dim sKey As String

    sKey = "TrainFolder_" & sFolder

    Return sKey
  End Function

  ''' <summary>
  ''' Counts .xdc files directly in the folder, not in subfolders; returns -1 when the folder does
  ''' not exist, which captions show as "(?)" and the Details count shows as -1.
  ''' </summary>
  Private Function GetDocumentCount(ByVal sFolder As String) As Integer
    Dim nDocCount As Integer
    Dim sTrnFolderPath As String

    sTrnFolderPath = m_sTrainingBasePath & "\" & sFolder

    Dim oTrnFolder As DirectoryInfo = New DirectoryInfo(sTrnFolderPath)

    If oTrnFolder.Exists = False Then
      nDocCount = -1
    Else
      Dim aFiles() As FileInfo
      aFiles = oTrnFolder.GetFiles("*.xdc")
      nDocCount = aFiles.GetLength(0)
    End If

    Return nDocCount
  End Function

  ''' <summary>
  ''' A DocCount of -1 means the folder is counted now; a caller that already knows the count passes
  ''' it and skips the directory scan. The item must already exist under GetTrainFolderKey(sFolder).
  ''' </summary>
  Public Sub RefreshTrainingItemCounter(ByVal sFolder As String, Optional ByVal DocCount As Integer = -1)
    Dim oKItem As UltraExplorerBarItem

    If DocCount = -1 Then
      DocCount = GetDocumentCount(sFolder)
    End If
    oKItem = uebKnowledge.Groups("KnowledgeGroups").Items(GetTrainFolderKey(sFolder))
    SetTrainingItemCounter(oKItem, DocCount)
  End Sub

  ''' <summary>
  ''' Raises the show event for the current view again so the host reloads its content; in the
  ''' folder view nothing is raised while no folder is checked.
  ''' </summary>
  Public Sub RefreshCurrentKnowledgeGroupItem()
    If m_KnowledgeType = eKnowledgeType.KnowledgeBase Then
      RaiseEvent OnShowKnowledgeBases()
    ElseIf m_KnowledgeType = eKnowledgeType.TrainFolder Then
      If Not (m_oCheckedItem Is Nothing) Then
        RaiseEvent OnShowTrainFolders(CStr(m_oCheckedItem.Tag))
      End If
    End If
  End Sub

#End Region

End Class
