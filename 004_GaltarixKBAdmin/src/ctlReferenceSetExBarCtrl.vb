' Shows a folder of reference documents in a list, tracks which one is current, and lets the host
' page through them through the IDocFolder interface. A tree lists an "open folder" entry at node
' 0 and recently used folders after it; choosing one calls DisplayReferenceFolder. That method
' loads .xdc files, or first wraps .tif files as XDocuments, into the list. Selecting a list row
' makes its clsRefDocument current, sets its status icon and raises the display and navigation
' events. Toolbar and context-menu clicks are passed to the host as events. m_bDuringUpdate stops
' tree changes made in code from reloading a folder.
Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports System.IO

Public Class ctlReferenceSetExBarCtrl
    Inherits System.Windows.Forms.UserControl
    Implements IDocFolder, IRefresh

#Region "Variables"
    ''' <summary>
    ''' Resource strings for captions, column headers, status text and error messages all come from
    ''' this manager.
    ''' </summary>
    Dim m_oResMgr As New Resources.ResourceManager("Galtarix.KBAdmin.ctlReferenceSetExBarCtrl_lng", GetType(ctlReferenceSetExBarCtrl).Module.Assembly)
    ''' <summary>
    ''' Folder last shown; Refresh and the "Refresh" tool reload it.
    ''' </summary>
    Private m_BasePath As String
    ''' <summary>
    ''' Number of list rows added by the last load; per-file failures during TIFF conversion are not
    ''' counted.
    ''' </summary>
    Private m_DocCount As Integer
    ''' <summary>
    ''' Position of the current row in the list's current sort order, kept in step by the selection
    ''' handler.
    ''' </summary>
    Private m_DocIndex As Integer
    Private m_bFolderLoaded As Boolean = False

    ''' <summary>
    ''' Tree node last acted on; AfterSelect compares its index so that reselecting the same node
    ''' does nothing.
    ''' </summary>
    Private m_CheckedNodeDocFolder As System.Windows.Forms.TreeNode
    Private m_PrevNode As System.Windows.Forms.TreeNode

    ''' <summary>
    ''' Set by the host through OnDisplayRefSetFolder when the user abandons choosing a folder.
    ''' </summary>
    Private m_bCanceled As Boolean
    ''' <summary>
    ''' While True, tvwDocFolder_AfterSelect ignores selection changes caused by rebuilding or
    ''' reselecting tree nodes in code.
    ''' </summary>
    Private m_bDuringUpdate As Boolean

    Private m_oProject As CscProject
    Private m_oSampleXDoc As Galtarix.Cascade.XDoc.CscXDocument
    Private m_oReferenceSettings As clsReferenceSettings
    Private m_oCurrentRefDoc As clsRefDocument

    ''' <summary>
    ''' Image-list indexes for list rows; RefreshCurrentDocState picks one of these from the current
    ''' document's state.
    ''' </summary>
    Private Const IMG_INDEX_NO_OCR As Integer = 5
    Private Const IMG_INDEX_HAS_OCR As Integer = 6
    Private Const IMG_INDEX_HAS_REFDATA As Integer = 7
    Private Const IMG_INDEX_REF_INVALID As Integer = 8
    Private Const IMG_INDEX_REF_VALID As Integer = 9
    Private Const IMG_INDEX_FIELDSEXTRACTED As Integer = 11
#End Region

    ''' <summary>
    ''' InitializeComponent has to run first, because every later step reads controls or tree node 0
    ''' that it creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Colorize()
        LocalizeControls()
        LocalizeMenus()
        ListViewInitialize()
    End Sub

#Region "public"
    Public Event OnDisplayDocument(ByVal oRefDocument As clsRefDocument)
    Public Event OnDisplayRefSetFolder(ByRef bCanceled As Boolean)
    Public Event OnSaveReferenceSettings()
    Public Event OnEditDocument(ByVal eEditMode As dlgEditDocument.eEditMode)
    Public Event OnAddToTrainingFolder()
    Public Event OnExtractDocument()
    Public Event OnExtractFolder()
    Public Event OnStopExtraction()
    Public Event OnSetStatusInfo(ByVal sInfo As String)

#If REAL_CAS <> 1 Then
    ''' <summary>
    ''' Only compiled when REAL_CAS is not 1. Stores the class name on the current document and
    ''' mirrors it into the selected row's second column; it does nothing when no document is
    ''' current.
    ''' </summary>
    Public WriteOnly Property ExtractionClassName() As String
        Set(ByVal Value As String)
            If (Not (m_oCurrentRefDoc Is Nothing)) Then
                m_oCurrentRefDoc.ExtractionClassName = Value
                If (Me.lvwSelFolder.SelectedItems.Count > 0) Then
                    Me.lvwSelFolder.SelectedItems.Item(0).SubItems.Item(1).Text = Value
                End If
            End If
        End Set
    End Property
#End If

    ''' <summary>
    ''' The string keys in these setters must match the tool keys tested in utmRefSet_ToolClick and
    ''' LocalizeMenus.
    ''' </summary>
    Public WriteOnly Property EnableMenuEditReferenceDocument() As Boolean
        Set(ByVal Value As Boolean)
            Me.utmRefSet.Tools.Item("Edit Reference Document").SharedProps.Enabled = Value
        End Set
    End Property
    Public WriteOnly Property EnableMenuExtractDocument() As Boolean
        Set(ByVal Value As Boolean)
            Me.utmRefSet.Tools.Item("Extract Document").SharedProps.Enabled = Value
        End Set
    End Property
    Public WriteOnly Property EnableMenuExtractFolder() As Boolean
        Set(ByVal Value As Boolean)
            Me.utmRefSet.Tools.Item("Extract Folder").SharedProps.Enabled = Value
        End Set
    End Property
    Public WriteOnly Property EnableMenuStopExtraction() As Boolean
        Set(ByVal Value As Boolean)
            Me.utmRefSet.Tools.Item("Stop Extraction").SharedProps.Enabled = Value
        End Set
    End Property

    Public Property ReferenceSettings() As clsReferenceSettings
        Get
            Return (m_oReferenceSettings)
        End Get
        Set(ByVal Value As clsReferenceSettings)
            ' A Nothing value is ignored, so the old settings, list and tree stay as they were.
            If Value Is Nothing Then Exit Property
            m_oReferenceSettings = Value
            ' New settings empty the list and forget the checked node, so the next tree selection
            ' always loads a folder.
            Me.lvwSelFolder.Items.Clear()
            m_CheckedNodeDocFolder = Nothing

            UpdateRecentFolder()
        End Set
    End Property


    Public Property Project() As CscProject
        Get
            Return (m_oProject)
        End Get
        Set(ByVal Value As CscProject)
            m_oProject = Value
        End Set
    End Property


    Public ReadOnly Property RefDocument() As clsRefDocument
        Get
            Return (m_oCurrentRefDoc)
        End Get
    End Property


    ''' <summary>
    ''' Chooses the selected row's icon from the current document's state. Example: extracted, has
    ''' OCR, has XDoc fields, fields compared and not valid gives IMG_INDEX_REF_INVALID (8). A
    ''' document that is not extracted but has OCR and no reference data gives IMG_INDEX_HAS_OCR
    ''' (6). It does nothing when no row is selected or no document is current.
    ''' </summary>
    Public Sub RefreshCurrentDocState()
        Dim oLVItem As System.Windows.Forms.ListViewItem = Nothing

        If (Me.lvwSelFolder.SelectedIndices.Count > 0) Then
            oLVItem = Me.lvwSelFolder.SelectedItems.Item(0)
        End If
        If (Not (oLVItem Is Nothing) AndAlso Not (m_oCurrentRefDoc Is Nothing)) Then
            If (Not (m_oCurrentRefDoc.Extracted)) Then
                If (Not (m_oCurrentRefDoc.HasOCR)) Then
                    oLVItem.ImageIndex = IMG_INDEX_NO_OCR
                ElseIf (Not (m_oCurrentRefDoc.HasReferenceData)) Then
                    oLVItem.ImageIndex = IMG_INDEX_HAS_OCR
                Else
                    oLVItem.ImageIndex = IMG_INDEX_HAS_REFDATA
                End If
            Else
                If (m_oCurrentRefDoc.HasOCR) Then
                    ' A non-empty XDocFields collection means extracted results exist to compare
                    ' against reference data.
                    If (Not (m_oCurrentRefDoc.XDocFields Is Nothing) AndAlso m_oCurrentRefDoc.XDocFields.XDocFields.Count > 0) Then   'comparison has happened (verify case)
                        If (m_oCurrentRefDoc.FieldsCompared) Then
                            If (Not m_oCurrentRefDoc.ExtractionValid) Then
                                oLVItem.ImageIndex = IMG_INDEX_REF_INVALID
                            Else
                                oLVItem.ImageIndex = IMG_INDEX_REF_VALID
                            End If
                        Else
                            oLVItem.ImageIndex = IMG_INDEX_FIELDSEXTRACTED
                        End If
                    ElseIf (Not (m_oCurrentRefDoc.ExtractionFields Is Nothing) AndAlso Not (m_oCurrentRefDoc.ExtractionFields.XDocFields Is Nothing) AndAlso m_oCurrentRefDoc.ExtractionFields.XDocFields.Count > 0) Then   'extraction for reference data editing happened
                        If m_oCurrentRefDoc.ExtractionFieldContainValues Then
                            oLVItem.ImageIndex = IMG_INDEX_FIELDSEXTRACTED
                        Else
                            oLVItem.ImageIndex = IMG_INDEX_HAS_OCR
                        End If
                    Else
                        oLVItem.ImageIndex = IMG_INDEX_HAS_OCR
                    End If
                Else
                    oLVItem.ImageIndex = IMG_INDEX_NO_OCR
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads a folder into the list. bCanceled comes back True when the path is missing, the user
    ''' declines TIFF conversion, or there are neither .xdc nor .tif files. In each of those cases
    ''' the list has already been emptied and OnDisplayDocument raised with Nothing.
    ''' </summary>
    Public Sub DisplayReferenceFolder(ByVal Path As String, ByRef bCanceled As Boolean)
        Dim msg As String
        Dim newFileInfo As FileInfo
        Dim oDirInfo As New DirectoryInfo(Path)

        Me.lvwSelFolder.Items.Clear()
        m_oCurrentRefDoc = Nothing
        ' Tells the host to clear its document view before anything is loaded.
        RaiseEvent OnDisplayDocument(m_oCurrentRefDoc)
        m_DocCount = 0
        m_DocIndex = 0

        bCanceled = False
        If (Not (oDirInfo.Exists)) Then
            msg = String.Format(m_oResMgr.GetString("ErrorPathNotExists"), Path)
            MsgBox(msg, MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            bCanceled = True
            Exit Sub
        End If

        ' Existing .xdc files take priority; .tif files are only looked at when there are none.
        Dim FileInfoArray() As FileInfo = oDirInfo.GetFiles("*.xdc")

        If (FileInfoArray.Length > 0) Then
            RaiseEvent OnSetStatusInfo(String.Format(m_oResMgr.GetString("StatusInfoLoadingReferenceFolder"), FileInfoArray.Length))
            Me.Cursor = Cursors.WaitCursor
            Me.lvwSelFolder.BeginUpdate()

            Dim refDoc As clsRefDocument
            ' Every row starts with image 2 and keeps its clsRefDocument in Tag, where the
            ' selection handler and comparer read it.
            For Each newFileInfo In FileInfoArray
                refDoc = New clsRefDocument(newFileInfo.FullName)
                Dim lvitem As System.Windows.Forms.ListViewItem = Me.lvwSelFolder.Items.Add(newFileInfo.Name)
                lvitem.SubItems.Add(refDoc.ExtractionClassName)
                lvitem.ImageIndex = 2
                lvitem.Tag = refDoc
                m_DocCount = m_DocCount + 1
            Next

            Me.lvwSelFolder.EndUpdate()
            If Me.lvwSelFolder.Items.Count > 0 Then
                ' Selecting the first row fires lvwSelFolder_SelectedIndexChanged, which makes it
                ' current and sets its real icon.
                Me.lvwSelFolder.Items(0).Selected = True
            End If
        Else
            ' Each TIFF is wrapped in a new XDocument, saved under the name
            ' FileFunctions.GetXDocFilename derives, and then listed from that saved file.
            FileInfoArray = oDirInfo.GetFiles("*.tif")
            If (FileInfoArray.Length > 0) Then
                If (System.Windows.Forms.MessageBox.Show(m_oResMgr.GetString("UsingExistingTIFfiles"), m_IOEM.MsgBoxTitle, Windows.Forms.MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
                    bCanceled = True
                    Exit Sub
                End If

                Dim oDoc As Galtarix.Cascade.XDoc.CscXDocument
                RaiseEvent OnSetStatusInfo(String.Format(m_oResMgr.GetString("StatusInfoLoadingReferenceFolder"), FileInfoArray.Length))
                Me.Cursor = Cursors.WaitCursor
                Me.lvwSelFolder.BeginUpdate()

                For Each newFileInfo In FileInfoArray
                    Try
                        oDoc = New Galtarix.Cascade.XDoc.CscXDocumentClass
                        oDoc.CDoc.SourceFiles.AppendFile(newFileInfo.FullName, "TIFF")
                        oDoc.FileName = FileFunctions.GetXDocFilename(newFileInfo.FullName)
                        oDoc.Save()
                        newFileInfo = New FileInfo(oDoc.FileName)

                        Dim refDoc As clsRefDocument

                        refDoc = New clsRefDocument(newFileInfo.FullName)
                        Dim lvitem As System.Windows.Forms.ListViewItem = Me.lvwSelFolder.Items.Add(newFileInfo.Name)
                        lvitem.SubItems.Add(refDoc.ExtractionClassName)
                        lvitem.ImageIndex = 2
                        lvitem.Tag = refDoc

                        m_DocCount = m_DocCount + 1
                    Catch ex As Exception
                        dlgErrorMessage.ShowErrorEx(ex, m_IOEM.MsgBoxTitle, "", False)
                    End Try
                Next

                Me.lvwSelFolder.EndUpdate()
                If Me.lvwSelFolder.Items.Count > 0 Then
                    Me.lvwSelFolder.Items(0).Selected = True
                End If
            Else
                bCanceled = True
                Exit Sub
            End If
        End If

        m_BasePath = Path
        Dim bMoreThanOneDoc As Boolean
        ' Start position is always 0, so "previous" is off and "next" is on only if there are at
        ' least 2 documents.
        If m_DocCount > 1 Then
            bMoreThanOneDoc = True
        Else
            bMoreThanOneDoc = False
        End If
        RaiseEvent CurrentDocumentChanged(0, False, bMoreThanOneDoc)

        m_bFolderLoaded = True

        If (oDirInfo.Exists) Then
            Me.ToolTip1.SetToolTip(Me.lblSource, Path)
            Me.ToolTip1.SetToolTip(Me.lvwSelFolder, Path)
            ' Recording the folder changes the recent list, so the settings are saved and the tree
            ' is rebuilt.
            m_oReferenceSettings.AddRefFolder(Path)
            RaiseEvent OnSaveReferenceSettings()
            UpdateRecentFolder()
            ' After the rebuild, node 1 (the first recent-folder entry) is highlighted and
            ' selected with m_bDuringUpdate set, so AfterSelect does not load a folder again.
            If (Me.tvwDocFolder.GetNodeCount(False) > 1) Then
                m_bDuringUpdate = True
                Me.tvwDocFolder.Nodes.Item(1).BackColor = Color.LightGray
                Me.tvwDocFolder.SelectedNode = Me.tvwDocFolder.Nodes.Item(1)
                m_bDuringUpdate = False
            End If
        End If

        Me.lvwSelFolder.Focus()
        RaiseEvent OnSetStatusInfo("")
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Selecting row 0 lets the selection handler raise the display and navigation events.
    ''' </summary>
    Public Sub GotoFirstDoc()
        If (m_DocCount > 0) Then
            m_DocIndex = 0
            Dim lvitem As System.Windows.Forms.ListViewItem = Me.lvwSelFolder.Items.Item(m_DocIndex)
            lvitem.Selected = True
        End If
    End Sub

    Public Sub Clear()
        m_oCurrentRefDoc = Nothing
    End Sub

    ''' <summary>
    ''' Wraps the current XDocument in a new doc node with a single XDoc representation; returns
    ''' Nothing when no document is current.
    ''' </summary>
    Public Function GetCurrentDocNode() As CscDocNode Implements IDocFolder.GetCurrentDocNode
        Dim oDocNode As CscDocNode = Nothing
        If (Not (Me.m_oCurrentRefDoc Is Nothing)) Then
            oDocNode = New CscDocNodeClass
            Dim oXDocNode As CscXDocNode = New CscXDocNodeClass
            oXDocNode.XDoc = Me.m_oCurrentRefDoc.XDocument
            oDocNode.Representations.Append(oXDocNode)
        End If
        Return (oDocNode)
    End Function

    Public Event CurrentDocumentChanged(ByVal DocIndex As Integer, ByVal bPrevEnabled As Boolean, ByVal bNextEnabled As Boolean) Implements Galtarix.ProjectExtension.IDocFolder.CurrentDocumentChanged

    Public Function GetCurrentDocIndex() As Integer Implements IDocFolder.GetCurrentDocIndex
        Return (m_DocIndex)
    End Function

    Public Function GetDocCount() As Integer Implements IDocFolder.GetDocCount
        Return (m_DocCount)
    End Function

    ''' <summary>
    ''' Moves one row down and selects it, then scrolls. If EnsureVisible changed the top row, it
    ''' scrolls further by half the distance moved. Example: top row 0 and row 20 selected gives i =
    ''' 20 + 10 = 30, limited to the last row index.
    ''' </summary>
    Public Sub GotoNextDoc() Implements IDocFolder.GotoNextDoc
        If (m_DocIndex < (m_DocCount - 1)) Then
            m_DocIndex = m_DocIndex + 1
            If m_DocIndex > Me.lvwSelFolder.Items.Count - 1 Then Exit Sub
            Dim lvitem As System.Windows.Forms.ListViewItem = Me.lvwSelFolder.Items.Item(m_DocIndex)
            lvitem.Selected = True
            Dim startIndex As Integer = Me.lvwSelFolder.TopItem.Index
            Dim i As Integer
            Me.lvwSelFolder.BeginUpdate()
            lvitem.EnsureVisible()
            If startIndex <> Me.lvwSelFolder.TopItem.Index Then
                ' We scrolled this so wanted to go to top.  Go to about 1/2
                ' way down the page instead.
                i = lvitem.Index + ((lvitem.Index - startIndex) / 2)
                If i >= Me.lvwSelFolder.Items.Count Then i = Me.lvwSelFolder.Items.Count - 1
                Me.lvwSelFolder.EnsureVisible(i)
            End If
            Me.lvwSelFolder.EndUpdate()

        End If
    End Sub

    ''' <summary>
    ''' Moves one row up; the selection handler then updates m_DocIndex again and raises
    ''' CurrentDocumentChanged.
    ''' </summary>
    Public Sub GotoPrevDoc() Implements IDocFolder.GotoPrevDoc
        If (m_DocIndex > 0) Then
            m_DocIndex = m_DocIndex - 1
            If m_DocIndex < 0 Then Exit Sub
            Dim lvitem As System.Windows.Forms.ListViewItem = Me.lvwSelFolder.Items.Item(m_DocIndex)
            lvitem.Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Returns "" when no row is selected; otherwise the file name of the row's XDocument.
    ''' </summary>
    Public Function GetCurrentXDocFilename() As String Implements IDocFolder.GetCurrentXDocFilename
        Dim lvitem As System.Windows.Forms.ListViewItem
        Dim DocData As clsRefDocument
        Dim sFilename As String = ""

        If (Me.lvwSelFolder.SelectedItems.Count > 0) Then
            lvitem = Me.lvwSelFolder.SelectedItems.Item(0)
            DocData = CType(lvitem.Tag, clsRefDocument)
            sFilename = DocData.XDocument.FileName
        End If
        Return (sFilename)
    End Function
#End Region

#Region "private"
    ''' <summary>
    ''' Tool keys are fixed strings; only the captions shown to the user are localized.
    ''' </summary>
    Private Sub LocalizeMenus()
        Me.utmRefSet.Tools.Item("Edit Reference Document").SharedProps.Caption = m_oResMgr.GetString("MenuEditReferenceDocument")
        Me.utmRefSet.Tools.Item("Extract Document").SharedProps.Caption = m_oResMgr.GetString("MenuExtractDocument")
        Me.utmRefSet.Tools.Item("Extract Folder").SharedProps.Caption = m_oResMgr.GetString("MenuExtractFolder")
        Me.utmRefSet.Tools.Item("Stop Extraction").SharedProps.Caption = m_oResMgr.GetString("MenuStopExtraction")
        Me.utmRefSet.Tools.Item("AddToTrainingFolder").SharedProps.Caption = m_oResMgr.GetString("MenuAddToTrainingFolder")
        Me.utmRefSet.Tools.Item("Refresh").SharedProps.Caption = m_oResMgr.GetString("MenuRefresh")
        DefineAcceleratorKeys(Me.utmRefSet, "SOFTWARE\Galtarix\Transformation\4.0\Languages")

    End Sub

    Private Sub LocalizeControls()
        Me.lblDocFolder.Text = m_oResMgr.GetString("LabelTestFolder")
        ' Node 0 is the fixed "open folder" entry; UpdateRecentFolder only ever removes or adds
        ' nodes after it.
        Me.tvwDocFolder.Nodes.Item(0).Text = m_oResMgr.GetString("OpenFolder")
    End Sub


    Private Sub ListViewInitialize()
        Me.lvwSelFolder.Columns.Clear()
        Dim iColWidth As Integer = 100
        Me.lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColFilename"), iColWidth, HorizontalAlignment.Left)
        Me.lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColClassificationResult"), iColWidth, HorizontalAlignment.Left)
        ' An existing sorter is kept; a new one sorts by the file name column.
        If (Me.lvwSelFolder.ListViewItemSorter Is Nothing) Then
            Me.lvwSelFolder.ListViewItemSorter = New ListViewItemComparer(0)
        End If
    End Sub

    ''' <summary>
    ''' Makes the selected row's document current and raises OnDisplayDocument before updating the
    ''' icon and navigation state. Previous is enabled above index 0, next below m_DocCount - 1. Row
    ''' background colors are reset only when the selection becomes empty, which also clears the
    ''' current document.
    ''' </summary>
    Private Sub lvwSelFolder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwSelFolder.SelectedIndexChanged
        Dim lvitem, lvLitem As System.Windows.Forms.ListViewItem
        Dim bPrevEnabled As Boolean
        Dim bNextEnabled As Boolean

        If Me.lvwSelFolder.SelectedIndices.Count > 0 Then
            lvitem = Me.lvwSelFolder.SelectedItems(0)
            lvitem.BackColor = Color.LightGray

            m_oCurrentRefDoc = CType(lvitem.Tag, clsRefDocument)
            RaiseEvent OnDisplayDocument(m_oCurrentRefDoc)

            RefreshCurrentDocState()

            m_DocIndex = lvitem.Index
            If m_DocIndex > 0 Then

                bPrevEnabled = True

            Else
                bPrevEnabled = False
            End If
            If m_DocIndex < m_DocCount - 1 Then
                bNextEnabled = True
            Else
                bNextEnabled = False
            End If
            RaiseEvent CurrentDocumentChanged(m_DocIndex, bPrevEnabled, bNextEnabled)
        Else
            For Each lvLitem In Me.lvwSelFolder.Items
                lvLitem.BackColor = Color.Transparent
            Next
            m_oCurrentRefDoc = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Clicking a new column switches the sort column and keeps the direction; clicking the same
    ''' column again flips the direction.
    ''' </summary>
    Private Sub lvwSelFolder_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwSelFolder.ColumnClick
        Dim oCompare As ListViewItemComparer
        oCompare = CType(Me.lvwSelFolder.ListViewItemSorter, ListViewItemComparer)
        If Not (oCompare Is Nothing) Then
            If (oCompare.col <> e.Column) Then
                oCompare.col = e.Column
            ElseIf (oCompare.Sorting = Windows.Forms.SortOrder.Ascending) Then
                oCompare.Sorting = Windows.Forms.SortOrder.Descending
            Else
                oCompare.Sorting = Windows.Forms.SortOrder.Ascending
            End If
        End If

        ' Perform the sort with these new sort options.
        Me.lvwSelFolder.Sort()
    End Sub

    ''' <summary>
    ''' AfterSelect does not fire when the user clicks a node that is already selected, so a left
    ''' click on node 0 is handled here to reopen the folder chooser.
    ''' </summary>
    Private Sub tvwDocFolder_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwDocFolder.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The user clicked the node even if selected.
            Dim selectedNode As TreeNode = tvwDocFolder.GetNodeAt(e.X, e.Y)
            If Not selectedNode Is Nothing Then
                If selectedNode.Index = 0 Then
                    InternalCheckNode(selectedNode)
                End If
            End If
        End If
    End Sub 'tvwDocFolder_MouseUp

    ''' <summary>
    ''' Reacts only to user-driven selections (not Action Unknown) of a node other than the last
    ''' checked one. A pending cancel flag is used up instead of loading.
    ''' </summary>
    Private Sub tvwDocFolder_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwDocFolder.AfterSelect
        If m_bDuringUpdate Then Exit Sub ' No handling during combobox update
        If e.Action = TreeViewAction.Unknown Then Exit Sub ' No unknown handling

        If (m_CheckedNodeDocFolder Is Nothing) OrElse e.Node.Index <> m_CheckedNodeDocFolder.Index Then
            If Not m_bCanceled Then
                InternalCheckNode(e.Node)
            Else
                m_bCanceled = False
            End If
        End If
    End Sub 'tvwDocFolder_AfterSelect

    ''' <summary>
    ''' Rebuilds the tree's recent-folder nodes from the settings. It first removes every node after
    ''' node 0 with m_bDuringUpdate set. It then drops settings entries whose folder no longer
    ''' exists, and appends one node per remaining folder with image 3 and the path in Tag.
    ''' </summary>
    Private Sub UpdateRecentFolder()
        m_bDuringUpdate = True
        Try
            While tvwDocFolder.GetNodeCount(True) > 1
                tvwDocFolder.Nodes.RemoveAt(1)
            End While
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
        m_bDuringUpdate = False

        ' Walks backwards so that removing entry i does not shift entries not yet checked.
        For i As Integer = m_oReferenceSettings.LastRefFolderCount - 1 To 0 Step -1
            Dim sRefFolder As String = m_oReferenceSettings(i)
            If Not System.IO.Directory.Exists(sRefFolder) Then
                m_oReferenceSettings.RemoveRefFolder(i)
            End If
        Next

        For i As Integer = 0 To m_oReferenceSettings.LastRefFolderCount - 1
            Dim sRefFolder As String = m_oReferenceSettings(i)
            Dim oNode As New TreeNode(sRefFolder, 3, 3)
            oNode.Tag = sRefFolder
            tvwDocFolder.Nodes.Insert(tvwDocFolder.Nodes.Count, oNode)
        Next
    End Sub

    ''' <summary>
    ''' Remembers the previous node so a cancelled folder choice can restore the selection.
    ''' </summary>
    Private Sub InternalCheckNode(ByVal oNode As TreeNode)
        m_PrevNode = m_CheckedNodeDocFolder
        m_CheckedNodeDocFolder = oNode

        If Not oNode Is Nothing Then
            Select Case oNode.Index
                Case 0
                    m_bCanceled = False
                    ' The host handler may set the ByRef flag when the user cancels. If it does,
                    ' the previous node is reselected; that selection is made in code, so
                    ' AfterSelect skips it.
                    RaiseEvent OnDisplayRefSetFolder(m_bCanceled)
                    If (m_bCanceled) And (Not (m_PrevNode Is Nothing)) Then
                        Me.tvwDocFolder.SelectedNode = m_PrevNode
                    End If
                    m_bCanceled = False

                Case Else
                    ' Recent-folder nodes carry their path in Tag.
                    m_BasePath = oNode.Tag
                    Dim bCanceled As Boolean
                    DisplayReferenceFolder(m_BasePath, bCanceled)
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Sorts list rows by file name (column 0) or by extraction class name (column 1); any other
    ''' column leaves the result at 0. Sorting decides which operand is compared first, and the
    ''' column-click handler flips it.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements System.Collections.IComparer

        Friend col As Integer
        Friend Sorting As Windows.Forms.SortOrder

        Public Sub New()
            col = 0
            Sorting = Windows.Forms.SortOrder.Ascending
        End Sub

        ''' <summary>
        ''' This overload sets only the column, so Sorting keeps the enum's default until a column
        ''' click changes it.
        ''' </summary>
        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
           Implements System.Collections.IComparer.Compare
            Dim item1, item2 As System.Windows.Forms.ListViewItem
            Dim RefDoc1, RefDoc2 As clsRefDocument
            If Sorting = Windows.Forms.SortOrder.Ascending Then
                item1 = CType(y, System.Windows.Forms.ListViewItem)
                item2 = CType(x, System.Windows.Forms.ListViewItem)
            Else
                item1 = CType(x, System.Windows.Forms.ListViewItem)
                item2 = CType(y, System.Windows.Forms.ListViewItem)
            End If
            RefDoc1 = CType(item1.Tag, clsRefDocument)
            RefDoc2 = CType(item2.Tag, clsRefDocument)
            Select Case col
                Case 0
                    Compare = [String].Compare(item1.Text, item2.Text)
                Case 1
                    Compare = [String].Compare(RefDoc1.ExtractionClassName, RefDoc2.ExtractionClassName)

            End Select
        End Function
    End Class


    ''' <summary>
    ''' Most tools are passed to the host as events. "Refresh" reloads the current folder directly,
    ''' but only once a folder path has been set.
    ''' </summary>
    Private Sub utmRefSet_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmRefSet.ToolClick
        Select Case e.Tool.Key
            Case "Edit Reference Document"
                RaiseEvent OnEditDocument(dlgEditDocument.eEditMode.REFERENCE_DOCUMENT_EDIT)

            Case "Extract Document"
                RaiseEvent OnExtractDocument()

            Case "Extract Folder"
                RaiseEvent OnExtractFolder()

            Case "Stop Extraction"
                RaiseEvent OnStopExtraction()

            Case "Refresh"
                If (Not (m_BasePath Is Nothing)) Then DisplayReferenceFolder(m_BasePath, False)

            Case "AddToTrainingFolder"
                RaiseEvent OnAddToTrainingFolder()

        End Select
    End Sub

    ''' <summary>
    ''' Tool states are recomputed each time the reference-document context menu is about to open.
    ''' </summary>
    Private Sub utmRefSet_BeforeToolDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles utmRefSet.BeforeToolDropdown
        Select Case e.Tool.Key
            Case "CtxReferenceDocument"
                Me.RefreshCtxReferenceDocument()
        End Select
    End Sub

    ''' <summary>
    ''' "Extract Folder" needs at least one loaded document. The per-document tools also need a
    ''' current document. Editing and adding to training further need a project that is not
    ''' read-only and has a file name, so m_oProject must be set by then.
    ''' </summary>
    Private Sub RefreshCtxReferenceDocument()

        Me.utmRefSet.Tools.Item("Stop Extraction").SharedProps.Enabled = False
        Me.utmRefSet.Tools.Item("Refresh").SharedProps.Enabled = True

        Dim bFolderPopulated As Boolean
        If m_DocCount = 0 Then
            bFolderPopulated = False
        Else
            bFolderPopulated = True
        End If

        Me.utmRefSet.Tools.Item("Extract Folder").SharedProps.Enabled = bFolderPopulated

        If (bFolderPopulated) Then
            If (m_oCurrentRefDoc Is Nothing) Then
                Me.utmRefSet.Tools.Item("AddToTrainingFolder").SharedProps.Enabled = False
                Me.utmRefSet.Tools.Item("Edit Reference Document").SharedProps.Enabled = False
                Me.utmRefSet.Tools.Item("Extract Document").SharedProps.Enabled = False
            Else
                Me.utmRefSet.Tools.Item("Edit Reference Document").SharedProps.Enabled = Not (m_oProject.ReadOnly) AndAlso Len(m_oProject.FileName) > 0

                Me.utmRefSet.Tools.Item("Extract Document").SharedProps.Enabled = True
                Me.utmRefSet.Tools.Item("AddToTrainingFolder").SharedProps.Enabled = Not (m_oProject.ReadOnly) AndAlso Len(m_oProject.FileName) > 0
            End If
        Else
            Me.utmRefSet.Tools.Item("Edit Reference Document").SharedProps.Enabled = False
            Me.utmRefSet.Tools.Item("Extract Document").SharedProps.Enabled = False
            Me.utmRefSet.Tools.Item("AddToTrainingFolder").SharedProps.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads the last folder only if it still exists; Directory.Exists returns False when no
    ''' folder has been loaded yet.
    ''' </summary>
    Public Shadows Sub Refresh() Implements IRefresh.Refresh
        If IO.Directory.Exists(m_BasePath) Then
            DisplayReferenceFolder(m_BasePath, False)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the selected document's extraction class in the project. When nothing is selected
    ''' or the class name is empty, it uses sINVOICE_BASECLASS.
    ''' </summary>
    Private Function GetExtractionClass() As CscClass
        Dim oClass As CscClass
        If (Me.lvwSelFolder.SelectedItems.Count > 0) Then
            Dim lvitem As System.Windows.Forms.ListViewItem = Me.lvwSelFolder.SelectedItems.Item(0)
            Dim DocData As clsRefDocument = DirectCast(lvitem.Tag, clsRefDocument)
            If (DocData.ExtractionClassName.Length > 0) Then
                oClass = m_oProject.ClassByName(DocData.ExtractionClassName)
            Else
                oClass = m_oProject.ClassByName(sINVOICE_BASECLASS)
            End If
        Else
            oClass = m_oProject.ClassByName(sINVOICE_BASECLASS)
        End If
        Return oClass
    End Function

    Private Sub Colorize()
        RefreshUltraLabelSmall(Me.lblDocFolder)
        RefreshUltraLabelSmall(Me.lblSource)
    End Sub

    ''' <summary>
    ''' Label colors depend on system colors, so they are reapplied whenever those change.
    ''' </summary>
    Private Sub ctlReferenceSetExBarCtrl_SystemColorsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SystemColorsChanged
        Colorize()
    End Sub

#End Region

End Class
