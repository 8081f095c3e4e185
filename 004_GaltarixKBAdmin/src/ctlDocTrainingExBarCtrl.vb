' A WinForms user control that lists new training samples from a per-project samples database,
' shows the details of the selected sample, and lets the user validate, delete, edit or hand
' samples on to a training set. Much of the work is routed through events such as OnDeleteSamples,
' OnEditDocument, OnAddToTrainSet, OnShowFilterOptions and OnRefreshDocuments, which a host
' handles and may answer by calling public methods like DeleteSamples, ShowFilterOptions or
' RefreshDocuments. InitializeControl must run before anything that reads m_oProject or
' m_oNewSamplesDB. Connecting opens the database under the project's OL path, and
' DisplayNewSamples rebuilds the list through the active filter options. The list index and count
' back the IDocFolder navigation members, and both the toolbar and the explorer bar dispatch to
' one set of Internal* handlers whose enabled state follows the project, the open database and the
' selection.
Imports Galtarix.Shared
Public Class ctlDocTrainingExBarCtrl
    Inherits System.Windows.Forms.UserControl
    Implements Galtarix.ProjectExtension.IDocFolder
    Implements IRefresh


    Event OnDisplayNewSamples()
    Event OnDisplayCustomFolder(ByRef bCanceled As Boolean)
    Event OnDisplayDocument(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument)
    ''' <summary>
    ''' Raised by InternalAddToTrainingSet with the TrainDoc of the first selected row; a handler
    ''' may set bCancel.
    ''' </summary>
    Event OnAddToTrainSet(ByVal oTrainDoc As Galtarix.Mailroom.NewSamples.TrainDoc, ByRef bCancel As Boolean)
    Event OnShowFilterOptions()
    Event OnRefreshDocuments()
    Event OnDeleteSamples()
    ''' <summary>
    ''' The handler fills EditResult; InternalEditDocument reloads the list on DeleteDocument and
    ''' revalidates the selection on CancelSingleDocument.
    ''' </summary>
    Event OnEditDocument(ByVal oXDC As Galtarix.Cascade.XDoc.CscXDocument, ByRef EditResult As Galtarix.ProjectExtension.dlgEditDocument.eEditResult, ByVal bAllowDelete As Boolean)
    ''' <summary>
    ''' Raised with True only while exactly one row is selected, and with False otherwise.
    ''' </summary>
    Event ActivateAddToTrainFolder(ByVal bEnable As Boolean)
    Event ActivateExtractDocument(ByVal bEnable As Boolean)
    Event OnSetStatusInfo(ByVal sInfo As String)
    Event OnProjectChanged()
    ''' <summary>
    ''' iIndex is the row position in the list, or -1 when the list is empty; the two flags tell
    ''' listeners whether GotoPrevDoc and GotoNextDoc can move.
    ''' </summary>
    Event CurrentDocumentChanged(ByVal iIndex As Integer, ByVal bPrevEnabled As Boolean, ByVal bNextEnabled As Boolean) Implements Galtarix.ProjectExtension.IDocFolder.CurrentDocumentChanged

    ''' <summary>
    ''' Number of rows added by the last DisplayNewSamples; navigation and the bProjectOK checks in
    ''' UpdateMenus and UpdateTasks depend on it.
    ''' </summary>
    Private m_DocCount As Integer
    ''' <summary>
    ''' Position of the currently selected row, updated by the selection handler and by GotoNextDoc
    ''' and GotoPrevDoc.
    ''' </summary>
    Private m_DocIndex As Integer
    ''' <summary>
    ''' Becomes True after the first DisplayNewSamples and goes back to False in Clear.
    ''' </summary>
    Private m_bNewSamplesLoaded As Boolean = False

    Private m_oProject As Galtarix.Cascade.Project.CscProject
    Private m_oClass As Galtarix.Cascade.Project.CscClass

    ''' <summary>
    ''' Created fresh in InitializeControl; it is opened only through InternalOpenNewSamplesDir.
    ''' </summary>
    Private m_oNewSamplesDB As Galtarix.Mailroom.NewSamples.NewSamplesDatabase
    ''' <summary>
    ''' Folder holding the XDC files and the samples database; the filename shown in each row is
    ''' combined with it to get the full path.
    ''' </summary>
    Private m_sNewSamplesDir As String
    Private m_sNewSamplesDBFilename As String
    Private m_bCanceled As Boolean
    ''' <summary>
    ''' Set to True each time the list is rebuilt; it gates the add-to-training-set task that
    ''' displays the document.
    ''' </summary>
    Private m_bHasOCR As Boolean
    ''' <summary>
    ''' Document loaded for the single selected row, or Nothing if that load failed; edit,
    ''' mark-as-trained and IsCurrentDocTrained all read it.
    ''' </summary>
    Private m_oCurXDoc As Galtarix.Cascade.XDoc.CscXDocument
    ''' <summary>
    ''' Filter settings used for each database query; created lazily and persisted with
    ''' SaveToDataSet in FinalizeControl and after the filter dialog is accepted.
    ''' </summary>
    Private m_oFilterOptionsGeneric As Galtarix.Mailroom.NewSamples.TrainDocFilterOptions
    ''' <summary>
    ''' Result of the last GetTrainDocs query; each list row keeps one of these objects in its Tag.
    ''' </summary>
    Private m_oTrainDocs As List(Of Galtarix.Mailroom.NewSamples.TrainDoc)

    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.KBAdmin.ctlDocTrainingExBarCtrl_lng", GetType(ctlDocTrainingExBarCtrl).Module.Assembly)

    Private Const CONTEXTMENU_DOCUMENT As String = "CtxDocuments"
    Private Const CONTEXTMENU_DOCUMENTSOURCE As String = "CtxDocumentSource"
    ''' <summary>
    ''' Image indices into the list view's image list; GetDocValidIcon chooses between IMG_INVOICE
    ''' and IMG_INVOICE_INVALID.
    ''' </summary>
    Private Const IMG_INVOICE_VALID As Integer = 1
    Private Const IMG_INVOICE_INVALID As Integer = 2
    Private Const IMG_INVOICE As Integer = 0

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Toolbar captions can be set here because InitializeComponent has already created the
        ' tools, while the list columns and task texts wait for the Load event.
        LocalizeMenus()
    End Sub

    ''' <summary>
    ''' Sorts list rows by one column; column 0 uses the row text, and the other columns read the
    ''' TrainDoc kept in each row's Tag.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        ''' <summary>
        ''' Column index as given by ColumnClick; the cases in Compare must follow the column order
        ''' set in ListViewInitialize and the sub-item order in DisplayNewSamples.
        ''' </summary>
        Friend col As Integer
        Friend Sorting As SortOrder


        Public Sub New()
            col = 0
            Sorting = SortOrder.Ascending
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
            Sorting = SortOrder.Ascending
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim Item1, Item2 As ListViewItem
            Dim Train1, Train2 As Galtarix.Mailroom.NewSamples.TrainDoc
            ' Descending order is produced by swapping the operands, which flips the sign of every
            ' result, so the cases below need no separate descending branches.
            If Sorting = SortOrder.Ascending Then
                Item1 = CType(x, ListViewItem)
                Item2 = CType(y, ListViewItem)
            Else
                Item1 = CType(y, ListViewItem)
                Item2 = CType(x, ListViewItem)
            End If
            Train1 = Item1.Tag
            Train2 = Item2.Tag
            Select Case col
                Case 0
                    Return (String.Compare(Item1.Text, Item2.Text))
                Case 1
                    ' Booleans compare as their text, so under a typical culture "False" rows come
                    ' before "True" rows in ascending order.
                    Return (String.Compare(Train1.Completed.ToString, Train2.Completed.ToString))
                Case 2
                    ' Dates are compared as values rather than display text, so the sort is
                    ' chronological whatever the date format.
                    If Train1.InsertDate < Train2.InsertDate Then Return -1
                    If Train1.InsertDate > Train2.InsertDate Then Return 1
                    Return 0
                Case 3
                    Return (String.Compare(Train1.TrainClassification.ToString, Train2.TrainClassification.ToString))
                Case 4
                    Return (String.Compare(Train1.TrainExtraction.ToString, Train2.TrainExtraction.ToString))
                Case 5
                    Return (String.Compare(Train1.GroupValue, Train2.GroupValue))
                Case 6
                    Return (String.Compare(Train1.NTStation, Train2.NTStation))
                Case 7
                    Return (String.Compare(Train1.NTUsername, Train2.NTUsername))
                Case 8
                    ' Page counts are compared as numbers; as text, "10" would sort before "9".
                    If Train1.PageCount < Train2.PageCount Then Return -1
                    If Train1.PageCount > Train2.PageCount Then Return 1
                    Return 0
                Case 9
                    Return (String.Compare(Train1.BatchName, Train2.BatchName))
                Case 10
                    Return (String.Compare(Train1.BatchClassName, Train2.BatchClassName))
                ' Any column without a case compares as equal.
                Case Else
                    Return (0)
            End Select
        End Function

    End Class

    ''' <summary>
    ''' Declared WithEvents so the dialog's OnApplyFilterOptions can reload the list while the
    ''' dialog is still open.
    ''' </summary>
    Private WithEvents m_odlgFilterOptions As Galtarix.Mailroom.NewSamples.dlgFilterOptions

    Public ReadOnly Property NewSamplesDB() As Galtarix.Mailroom.NewSamples.NewSamplesDatabase
        Get
            Return m_oNewSamplesDB
        End Get
    End Property

    ''' <summary>
    ''' Saves the filter options only for a writable project that has a file name; it does nothing
    ''' until a project has been set.
    ''' </summary>
    Sub FinalizeControl()
        If m_oProject Is Nothing Then Exit Sub

        If Not m_oProject.ReadOnly Then
            If (Len(m_oProject.FileName) > 0) Then
                If (Not (m_oFilterOptionsGeneric Is Nothing)) Then
                    m_oFilterOptionsGeneric.SaveToDataSet()
                End If
            End If
        End If
    End Sub

    Sub InitializeControl(ByVal oProject As Galtarix.Cascade.Project.CscProject, ByVal oTrainClass As Galtarix.Cascade.Project.CscClass)
        ' Runs before the fields are switched, so the old project's filter options are saved
        ' first.
        FinalizeControl()

        m_oNewSamplesDB = New Galtarix.Mailroom.NewSamples.NewSamplesDatabase
        m_oNewSamplesDB.MsgBoxTitle = modMain.m_IOEM.MsgBoxTitle
        m_oProject = oProject
        m_oClass = oTrainClass
        ' The samples folder starts as the project's OL path; InternalOpenNewSamplesDir may later
        ' set it again.
        m_sNewSamplesDir = oProject.OLPath
        m_oTrainDocs = New List(Of Galtarix.Mailroom.NewSamples.TrainDoc)

        ' Brings the explorer-bar tasks in line with the new project; the list itself is not
        ' reloaded here.
        UpdateTasks()
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the database: query with the active filters, add one row per sample,
    ''' select the first row, report the position, refresh the tasks and the filter tooltip, then
    ''' raise OnDisplayNewSamples.
    ''' </summary>
    Public Sub DisplayNewSamples()
        Dim bNextEnabled As Boolean
        Dim oItem As ListViewItem
        Dim oTrain As Galtarix.Mailroom.NewSamples.TrainDoc
        Dim sFilterString As String

        m_bHasOCR = True

        ' With the database open the list is requeried; with it closed the cached samples are
        ' emptied, so closing the database empties the view.
        If (m_oNewSamplesDB.IsOpen) Then
            If (m_oFilterOptionsGeneric Is Nothing) Then
                m_oFilterOptionsGeneric = New Galtarix.Mailroom.NewSamples.TrainDocFilterOptions(m_sNewSamplesDir)
            End If
            m_oTrainDocs = m_oNewSamplesDB.GetTrainDocs(m_oFilterOptionsGeneric.GetAllActive)
        Else
            If m_oTrainDocs IsNot Nothing Then
                m_oTrainDocs.Clear()
            End If
        End If

        lvwSelFolder.Items.Clear()
        m_DocCount = 0
        m_DocIndex = 0
        Me.Cursor = Windows.Forms.Cursors.WaitCursor

        ' The status line shows how many samples are about to be loaded and is cleared once
        ' loading ends.
        RaiseEvent OnSetStatusInfo(String.Format(m_oResMgr.GetString("StatusInfoLoadingCustomFolder"), m_oTrainDocs.Count))
        For Each oTrain In m_oTrainDocs
            oItem = New ListViewItem(oTrain.XDCFilename)
            ' The icon only reflects whether a validation error file sits beside the XDC;
            ' ValidateSamples creates and removes those files.
            oItem.ImageIndex = GetDocValidIcon(m_sNewSamplesDir & "\" & oTrain.XDCFilename)
            oItem.Tag = oTrain
            oItem = lvwSelFolder.Items.Add(oItem)

            ' Sub-items must be added in column order: trained, insert date, classification,
            ' extraction, group value, station, user, pages, batch, batch class.
            oItem.SubItems.Add(GetYesNoString(oTrain.Completed))
            oItem.SubItems.Add(oTrain.InsertDate.ToString)
            oItem.SubItems.Add(GetYesNoString(oTrain.TrainClassification))
            oItem.SubItems.Add(GetYesNoString(oTrain.TrainExtraction))
            oItem.SubItems.Add(oTrain.GroupValue)
            oItem.SubItems.Add(oTrain.NTStation)
            oItem.SubItems.Add(oTrain.NTUsername)
            oItem.SubItems.Add(oTrain.PageCount.ToString)
            oItem.SubItems.Add(oTrain.BatchName)
            oItem.SubItems.Add(oTrain.BatchClassName)
            m_DocCount += 1
        Next

        If lvwSelFolder.Items.Count > 0 Then
            ' Selecting the first row fires the selection handler, which loads that XDoc and
            ' raises OnDisplayDocument; with no rows the details pane is reset to dashes.
            lvwSelFolder.Items(0).Selected = True
        Else
            SetTrainDocDetails(Nothing)
        End If

        lvwSelFolder.Focus()

        ' Next is enabled only when there is more than one sample. Index -1 tells listeners the
        ' list is empty.
        If (m_DocCount > 1) Then
            bNextEnabled = True
        Else
            bNextEnabled = False
        End If

        ' CurrentDocumentChanged is raised here even when the selection handler already raised it,
        ' so an empty list still reports index -1.
        If (m_DocCount > 0) Then
            RaiseEvent CurrentDocumentChanged(0, False, bNextEnabled)
        Else
            RaiseEvent CurrentDocumentChanged(-1, False, bNextEnabled)
        End If

        m_bNewSamplesLoaded = True

        ' Runs after m_DocCount holds its final value, because the task rules need at least one
        ' row.
        UpdateTasks()

        sFilterString = GetFilterString()
        ' The tooltip on the list shows the active filter, or the no-filter text.
        Me.ToolTip1.SetToolTip(lvwSelFolder, sFilterString)

        RaiseEvent OnDisplayNewSamples()
        Me.Cursor = Windows.Forms.Cursors.Default
        RaiseEvent OnSetStatusInfo("")
    End Sub

    Public ReadOnly Property NewSamplesLoaded() As Boolean
        Get
            Return m_bNewSamplesLoaded
        End Get
    End Property

    ''' <summary>
    ''' Drops the view state and filter options; the database object itself is left as it is.
    ''' </summary>
    Public Sub Clear()
        m_bNewSamplesLoaded = False
        m_DocCount = 0
        m_DocIndex = 0
        lvwSelFolder.Items.Clear()
        m_sNewSamplesDir = Nothing
        m_oFilterOptionsGeneric = Nothing
        m_oCurXDoc = Nothing
    End Sub

    ''' <summary>
    ''' For each selected row: load the XDC, set up its training subfields, validate it against the
    ''' class, remove any old error file and, if the document is invalid, write the error text to a
    ''' new one.
    ''' </summary>
    Private Sub ValidateSamples()
        Dim oItem As ListViewItem
        Dim sError As String = Nothing
        If (lvwSelFolder.SelectedItems.Count > 0) Then
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            For Each oItem In lvwSelFolder.SelectedItems
                Dim sXDCFilename As String = IO.Path.Combine(m_sNewSamplesDir, oItem.Text)

                ' XDOC must exist!
                Dim oXDC As New Galtarix.Cascade.XDoc.CscXDocument
                oXDC.Load(sXDCFilename)
                Locator.modOnlineTraining.SetupTrainingSubfields(oXDC, m_oClass, m_oProject)

                Dim bXDCIsValid As Boolean = Locator.modExtrTrainSet.ValidateSingleDocument(oXDC, m_oClass, sError)

                ' The old error file goes first so a document that now validates loses its invalid
                ' icon on the next reload.
                DeleteValidationInfo(sXDCFilename)

                If Not bXDCIsValid Then
                    Dim sValErrorFilename As String = Locator.modExtrTrainSet.GetValidationErrorFilename(oXDC.FileName)

                    Dim sw As System.IO.StreamWriter

                    ' The error text is written in Unicode and replaces any earlier content, since
                    ' append is False.
                    sw = New System.IO.StreamWriter(sValErrorFilename, False, System.Text.Encoding.Unicode)
                    sw.Write(sError)
                    sw.Close()
                    sw = Nothing
                End If
            Next
            Me.Cursor = Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then for each selected sample deletes its database record, its source
    ''' files, its XDC and its validation file; the list is reloaded once at the end.
    ''' </summary>
    Public Sub DeleteSamples()
        Dim bError As Boolean = False
        Dim bRefresh As Boolean = False
        Dim oItem As ListViewItem
        Dim oTrain As Galtarix.Mailroom.NewSamples.TrainDoc

        If (lvwSelFolder.SelectedItems.Count > 0) Then
            If lvwSelFolder.SelectedItems.Count = 1 Then
                ' One selected row gets the singular warning; several get the plural one,
                ' formatted with the count.
                If (MessageBox.Show(m_oResMgr.GetString("WarningDeleteSample"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel) Then
                    Exit Sub
                End If
            Else
                If (MessageBox.Show(String.Format(m_oResMgr.GetString("WarningDeleteSamples"), lvwSelFolder.SelectedItems.Count), m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel) Then
                    Exit Sub
                End If
            End If
            For Each oItem In lvwSelFolder.SelectedItems
                oTrain = CType(oItem.Tag, Galtarix.Mailroom.NewSamples.TrainDoc)
                ' Reset for each sample, so a failed record delete skips file removal only for
                ' that sample and the loop goes on.
                bError = False
                Try
                    oTrain.Delete()
                Catch ex As Exception
                    bError = True
                    dlgErrorMessage.ShowErrorEx(ex, m_IOEM.MsgBoxTitle, "", False)
                End Try
                If Not (bError) Then
                    Dim sXDCFilename As String = IO.Path.Combine(m_sNewSamplesDir, oItem.Text)

                    Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocument
                    oXDoc.Load(sXDCFilename)
                    ' The source files are found through the XDoc, so they must be removed before
                    ' the XDC file that lists them is deleted.
                    If oXDoc.CDoc.SourceFiles.Count > 0 Then
                        Dim i As Integer
                        Dim sSourceFile As String
                        For i = 0 To oXDoc.CDoc.SourceFiles.Count - 1
                            sSourceFile = oXDoc.CDoc.SourceFiles.ItemByIndex(i).FileName
                            Try
                                System.IO.File.Delete(sSourceFile)
                            Catch ex As Exception
                                dlgErrorMessage.ShowErrorEx(ex, m_IOEM.MsgBoxTitle, "", False)
                            End Try
                        Next
                    End If
                    oXDoc = Nothing
                    Try
                        System.IO.File.Delete(sXDCFilename)
                        ' A reload is needed only once at least one XDC file has really been
                        ' removed.
                        bRefresh = True
                    Catch ex As Exception
                        dlgErrorMessage.ShowErrorEx(ex, m_IOEM.MsgBoxTitle, "", False)
                    End Try
                    DeleteValidationInfo(sXDCFilename)
                End If
            Next
            ' RefreshDocuments keeps the selection near its old position after rows disappear.
            If bRefresh Then RefreshDocuments()
        End If
    End Sub

    Public Sub OnEditCurrentDocument()
        InternalEditDocument()
    End Sub

    ''' <summary>
    ''' Rebuilds the list and reselects the row at the previous position, clamped to the last row;
    ''' for example, old index 7 with 5 rows left selects row 4.
    ''' </summary>
    Public Sub RefreshDocuments()
        Dim iPrevIndex As Integer
        iPrevIndex = m_DocIndex
        DisplayNewSamples()
        'Select doc where filtering was done:
        If lvwSelFolder.Items.Count > 0 Then
            If iPrevIndex > (lvwSelFolder.Items.Count - 1) Then
                iPrevIndex = lvwSelFolder.Items.Count - 1
            End If
            ' Clearing first leaves exactly one selected row, which is what the selection handler
            ' needs before it loads a document.
            lvwSelFolder.SelectedItems.Clear()
            lvwSelFolder.Items(iPrevIndex).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Needs m_oCurXDoc to be set. It looks up the database record by bare file name, marks it
    ''' completed, then updates the matching row's Trained column and cached TrainDoc without
    ''' requerying the list.
    ''' </summary>
    Sub MarkCurrentDocumentAsTrained()
        Dim iIndex As Integer
        Dim oTrainTemp As New Galtarix.Mailroom.NewSamples.TrainDoc(m_oNewSamplesDB)
        Dim oTrainListview As Galtarix.Mailroom.NewSamples.TrainDoc
        Dim oSubItem As System.Windows.Forms.ListViewItem.ListViewSubItem
        Dim oItem As ListViewItem
        Dim sFilename As String = m_oCurXDoc.FileName

        ' Get TrainDoc-Object for current XDoc
        sFilename = IO.Path.GetFileName(sFilename)
        oTrainTemp.GetByFilename(sFilename)
        oTrainTemp.UpdateCompleted(True)

        ' Mark corresponding entry as trained
        For iIndex = 0 To lvwSelFolder.Items.Count - 1
            oItem = lvwSelFolder.Items(iIndex)
            oTrainListview = CType(oItem.Tag, Galtarix.Mailroom.NewSamples.TrainDoc)
            If oTrainListview.XDCFilename = oTrainTemp.XDCFilename Then
                ' Sub-item 1 is the Trained column, following the column order from
                ' ListViewInitialize.
                oSubItem = oItem.SubItems(1)
                oSubItem.Text = m_oResMgr.GetString("yes")
                oTrainListview.Completed = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the training state from the database rather than from the cached row, so it reflects
    ''' UpdateCompleted calls; m_oCurXDoc must be set.
    ''' </summary>
    Function IsCurrentDocTrained() As Boolean
        ' Get TrainDoc-Object for current XDoc
        Dim oTrainTemp As New Galtarix.Mailroom.NewSamples.TrainDoc(m_oNewSamplesDB)
        Dim sFilename As String = m_oCurXDoc.FileName
        sFilename = IO.Path.GetFileName(sFilename)
        oTrainTemp.GetByFilename(sFilename)

        ' Return with training state of current XDoc
        Return oTrainTemp.Completed
    End Function

    ''' <summary>
    ''' Does nothing until filter options exist, which happens once a database has been opened or
    ''' displayed. An accepted dialog reloads the list and persists the options.
    ''' </summary>
    Public Sub ShowFilterOptions()
        If (m_oFilterOptionsGeneric Is Nothing) Then Exit Sub

        m_odlgFilterOptions = New Galtarix.Mailroom.NewSamples.dlgFilterOptions
        m_odlgFilterOptions.HelpContextID = 16

        If (m_odlgFilterOptions.GetFilterOptions( _
            m_oFilterOptionsGeneric, _
            m_oNewSamplesDB, _
            modMain.m_IOEM.MsgBoxTitle, _
            modMain.m_sPrivateFolder, _
            m_oResMgr.GetString("TaskFilter").Replace(".", ""))) Then
            DisplayNewSamples()
            m_oFilterOptionsGeneric.SaveToDataSet()
        End If

        ' Disposing and clearing the field stops the WithEvents link, so a stale dialog can no
        ' longer trigger reloads.
        m_odlgFilterOptions.Dispose()
        m_odlgFilterOptions = Nothing
    End Sub

    ''' <summary>
    ''' Applying from inside the dialog updates the list at once; the options are only persisted
    ''' when the dialog is accepted.
    ''' </summary>
    Private Sub m_odlgFilterOptions_OnApplyFilterOptions() Handles m_odlgFilterOptions.OnApplyFilterOptions
        DisplayNewSamples()
    End Sub

    ''' <summary>
    ''' Only a selection of exactly one row loads a document and updates the details and navigation;
    ''' zero or several selected rows just clear the row highlighting.
    ''' </summary>
    Private Sub lvwSelFolder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwSelFolder.SelectedIndexChanged
        Dim bNextEnabled As Boolean, bPrevEnabled As Boolean
        Dim sFilename As String
        Dim oItem As ListViewItem
        Dim ex As Exception
        RaiseEvent ActivateAddToTrainFolder(lvwSelFolder.SelectedItems.Count = 1)
        RaiseEvent ActivateExtractDocument(lvwSelFolder.SelectedItems.Count = 1)

        If lvwSelFolder.SelectedIndices.Count = 1 Then
            oItem = lvwSelFolder.SelectedItems(0)
            SetTrainDocDetails(CType(oItem.Tag, Galtarix.Mailroom.NewSamples.TrainDoc))

            ' A row that has been opened stays gray until a selection of zero or several rows
            ' resets every row to transparent.
            oItem.BackColor = Color.LightGray
            sFilename = IO.Path.Combine(m_sNewSamplesDir, oItem.Text)
            Try
                m_oCurXDoc = New Galtarix.Cascade.XDoc.CscXDocument
                m_oCurXDoc.Load(sFilename)
            Catch ex
                ' On a failed load the error is shown and m_oCurXDoc becomes Nothing;
                ' OnDisplayDocument is still raised, then with Nothing.
                dlgErrorMessage.ShowErrorEx(ex, "", m_oResMgr.GetString("ErrorLoadingXDoc"), False)
                m_oCurXDoc = Nothing
            End Try

            RaiseEvent OnDisplayDocument(m_oCurXDoc)

            ' Prev and Next follow the row position; for example, with 5 rows and index 4, Prev is
            ' enabled and Next is not.
            m_DocIndex = oItem.Index
            If m_DocIndex > 0 Then
                bPrevEnabled = True
            Else
                bPrevEnabled = False
            End If
            If m_DocIndex < (m_DocCount - 1) Then
                bNextEnabled = True
            Else
                bNextEnabled = False
            End If
            RaiseEvent CurrentDocumentChanged(m_DocIndex, bPrevEnabled, bNextEnabled)
        Else
            For Each oItem In lvwSelFolder.Items
                oItem.BackColor = Color.Transparent
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clicking a new column sorts by it in the current direction; clicking the same column again
    ''' flips between ascending and descending.
    ''' </summary>
    Private Sub lvwSelFolder_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwSelFolder.ColumnClick
        Dim oSorter As ListViewItemComparer = CType(lvwSelFolder.ListViewItemSorter, ListViewItemComparer)
        If oSorter IsNot Nothing Then
            If oSorter.col <> e.Column Then
                oSorter.col = e.Column
            Else
                If oSorter.Sorting = SortOrder.Ascending Then
                    oSorter.Sorting = SortOrder.Descending
                Else
                    oSorter.Sorting = SortOrder.Ascending
                End If
            End If
        End If
        lvwSelFolder.Sort()
    End Sub

    Public Function GetCurrentDocIndex() As Integer Implements Galtarix.ProjectExtension.IDocFolder.GetCurrentDocIndex
        Return m_DocIndex
    End Function

    Public Function GetDocCount() As Integer Implements Galtarix.ProjectExtension.IDocFolder.GetDocCount
        Return m_DocCount
    End Function

    ''' <summary>
    ''' Only moves the index and selects the row; the selection handler then loads the document and
    ''' raises CurrentDocumentChanged. At the last row nothing happens.
    ''' </summary>
    Public Sub GotoNextDoc() Implements Galtarix.ProjectExtension.IDocFolder.GotoNextDoc
        If m_DocIndex < (m_DocCount - 1) Then
            Dim oItem As ListViewItem
            m_DocIndex += 1
            lvwSelFolder.SelectedItems.Clear()
            oItem = lvwSelFolder.Items(m_DocIndex)
            oItem.Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of GotoNextDoc; at index 0 nothing happens.
    ''' </summary>
    Public Sub GotoPrevDoc() Implements Galtarix.ProjectExtension.IDocFolder.GotoPrevDoc
        If m_DocIndex > 0 Then
            Dim oItem As ListViewItem
            m_DocIndex -= 1
            lvwSelFolder.SelectedItems.Clear()
            oItem = lvwSelFolder.Items(m_DocIndex)
            oItem.Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Full path of the first selected row, or an empty string when nothing is selected;
    ''' GetCurrentDocNode treats the empty string as no selection.
    ''' </summary>
    Public Function GetCurrentXDocFilename() As String Implements Galtarix.ProjectExtension.IDocFolder.GetCurrentXDocFilename
        Dim oItem As ListViewItem
        Dim sFilename As String = ""

        If (lvwSelFolder.SelectedItems.Count > 0) Then
            oItem = lvwSelFolder.SelectedItems.Item(0)
            sFilename = IO.Path.Combine(m_sNewSamplesDir, oItem.Text)
        End If

        Return sFilename
    End Function

    ''' <summary>
    ''' Wraps a newly loaded copy of the selected XDoc in a new doc node, separate from m_oCurXDoc;
    ''' returns Nothing when nothing is selected.
    ''' </summary>
    Public Function GetCurrentDocNode() As Galtarix.Cascade.Project.CscDocNode Implements Galtarix.ProjectExtension.IDocFolder.GetCurrentDocNode
        Dim sXDocFilename As String = GetCurrentXDocFilename()
        If sXDocFilename.Length > 0 Then
            Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocument
            oXDoc.Load(sXDocFilename)

            Dim oNewDocNode As New Galtarix.Cascade.Project.CscDocNode
            Dim newRep As New Galtarix.Cascade.Project.CscXDocNode
            newRep.XDoc = oXDoc
            oNewDocNode.Representations.Append(newRep)

            Return oNewDocNode
        Else
            Return Nothing
        End If
    End Function

    Private Sub DeleteValidationInfo(ByVal sXDCFilename As String)
        ' The error-file path comes from the XDC path through the Locator helper; a missing file
        ' is not an error.
        Dim sTxtFilename As String = Locator.modExtrTrainSet.GetValidationErrorFilename(sXDCFilename)
        If System.IO.File.Exists(sTxtFilename) Then
            System.IO.File.Delete(sTxtFilename)
        End If
    End Sub

    ''' <summary>
    ''' The invalid icon appears while an error file exists beside the XDC; otherwise the plain icon
    ''' is used.
    ''' </summary>
    Private Function GetDocValidIcon(ByVal sXDCFilename As String) As Integer
        Dim sTxtFilename As String = Locator.modExtrTrainSet.GetValidationErrorFilename(sXDCFilename)
        If System.IO.File.Exists(sTxtFilename) Then
            Return IMG_INVOICE_INVALID
        Else
            Return IMG_INVOICE
        End If
    End Function

    ''' <summary>
    ''' Empty when there are no filter options, the no-filter text when the filter description is
    ''' empty, otherwise the filter prefix followed by the description.
    ''' </summary>
    Private Function GetFilterString() As String
        Dim sFilterDesc As String
        sFilterDesc = ""
        If (m_oFilterOptionsGeneric Is Nothing) Then
            Return sFilterDesc
        End If
        sFilterDesc = m_oFilterOptionsGeneric.GetFilterString()
        If sFilterDesc Is Nothing OrElse sFilterDesc.Length = 0 Then
            sFilterDesc = m_oResMgr.GetString("TTNoFilter")
        Else
            sFilterDesc = m_oResMgr.GetString("TTFilter") & sFilterDesc
        End If
        Return sFilterDesc
    End Function

    Private Sub InternalCloseNewSamplesDB()
        ' Does capture the currently opened NewSamplesDB, closes it and adapts the
        ' module level members, as well as the UI
        If Not (m_oNewSamplesDB Is Nothing) Then
            m_oNewSamplesDB.Close()
            ' After Close, DisplayNewSamples sees the database closed and empties the list and the
            ' tasks follow.
            DisplayNewSamples()
        End If
    End Sub

    Private Sub InternalConnectNewSamplesDB()
        ' Connects to the new samples DB of the project file (if the project is saved OL enabled)
        If (Not m_oProject Is Nothing) Then
            ' Only a saved project has a file name to connect from; the current database is closed
            ' before the OL path is opened.
            If (Len(m_oProject.FileName) > 0) Then
                If (Not m_oNewSamplesDB Is Nothing) Then
                    m_oNewSamplesDB.Close()
                End If
                If (m_oProject.OLEnabled) Then
                    InternalOpenNewSamplesDir(m_oProject.OLPath)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Points the control at a samples folder whose database file has a fixed name. The same file,
    ''' compared case-insensitively, returns at once; otherwise filter options are rebuilt, the
    ''' database is opened and the list reloaded.
    ''' </summary>
    Private Sub InternalOpenNewSamplesDir(ByVal sDir As String)
        m_sNewSamplesDir = sDir
        m_sNewSamplesDBFilename = m_sNewSamplesDir & "\MyNewSamplesDB.mdb"

        If (Not m_oNewSamplesDB Is Nothing) Then
            If (String.Compare(m_oNewSamplesDB.DBFilename, m_sNewSamplesDBFilename, True) = 0) Then
                Exit Sub
            End If
            m_oNewSamplesDB.Close()
        End If

        ' Filter options belong to the folder, so they are dropped before any new database is
        ' opened.
        m_oFilterOptionsGeneric = Nothing

        If IO.File.Exists(m_sNewSamplesDBFilename) Then
            m_oNewSamplesDB.Open(m_sNewSamplesDBFilename)

            If (m_oFilterOptionsGeneric Is Nothing) Then
                m_oFilterOptionsGeneric = New Galtarix.Mailroom.NewSamples.TrainDocFilterOptions(m_sNewSamplesDir)
            End If
            Dim oFilterOption As Galtarix.Mailroom.NewSamples.FilterOption
            ' A freshly opened database starts with the focIsTrained option active and its Value1
            ' set to False.
            oFilterOption = m_oFilterOptionsGeneric.GetByType(Galtarix.Mailroom.NewSamples.FilterOption.FilterOptionType.focIsTrained)
            oFilterOption.Active = True
            oFilterOption.Value1 = False
        Else
            ' Without a database file the user is warned and the list is rebuilt from whatever
            ' state the database object is in before returning.
            MessageBox.Show(String.Format(m_oResMgr.GetString("ErrorNoValidNewSamplesDirectory"), m_sNewSamplesDir), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            DisplayNewSamples()
            Exit Sub
        End If

        m_oTrainDocs = m_oNewSamplesDB.GetTrainDocs(m_oFilterOptionsGeneric.GetAllActive)
        DisplayNewSamples()
    End Sub

    Private Sub InternalValidateSamples()
        If (lvwSelFolder.SelectedItems.Count > 0) Then
            ValidateSamples()
            ' Me.Refresh is this control's overloaded Refresh, so the list reloads and the icons
            ' pick up the new error files.
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Editing is handed to the host through OnEditDocument, with deletion allowed; the result
    ''' decides whether to reload the list or revalidate the selection.
    ''' </summary>
    Private Sub InternalEditDocument()
        Dim EditResult As Galtarix.ProjectExtension.dlgEditDocument.eEditResult
        If (lvwSelFolder.SelectedItems.Count > 0) Then
            RaiseEvent OnEditDocument(m_oCurXDoc, EditResult, True)
            If EditResult = Galtarix.ProjectExtension.dlgEditDocument.eEditResult.DeleteDocument Then
                Refresh()
            ElseIf EditResult = Galtarix.ProjectExtension.dlgEditDocument.eEditResult.CancelSingleDocument Then
                ValidateSamples()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only raises OnDeleteSamples; the confirmation and file removal live in DeleteSamples, which
    ''' this control does not call on its own.
    ''' </summary>
    Private Sub InternalDeleteSamples()
        If (lvwSelFolder.SelectedItems.Count > 0) Then
            RaiseEvent OnDeleteSamples()
        End If
    End Sub

    ''' <summary>
    ''' Only the first selected row is passed on, even if several are selected.
    ''' </summary>
    Private Sub InternalAddToTrainingSet()
        Dim bCancel As Boolean
        If (lvwSelFolder.SelectedItems.Count > 0) Then
            Dim oTrainDoc As Galtarix.Mailroom.NewSamples.TrainDoc

            oTrainDoc = CType(lvwSelFolder.SelectedItems.Item(0).Tag, Galtarix.Mailroom.NewSamples.TrainDoc)
            RaiseEvent OnAddToTrainSet(oTrainDoc, bCancel)
        End If
    End Sub

    Private Sub InternalFilterOptions()
        RaiseEvent OnShowFilterOptions()
    End Sub

    Private Sub InternalRefreshDocuments()
        RaiseEvent OnRefreshDocuments()
    End Sub

    ''' <summary>
    ''' Fills each line of the Details group as "label: value"; passing Nothing resets every line to
    ''' "label: -".
    ''' </summary>
    Private Sub SetTrainDocDetails(ByVal oTrainDoc As Galtarix.Mailroom.NewSamples.TrainDoc)
        Dim oGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup

        oGroup = uebOnLearn.Groups.Item("Details")
        If (oTrainDoc Is Nothing) Then
            'Details:
            oGroup.Items.Item("InsertDate").Text = m_oResMgr.GetString("ColInsertDate") & ": -"
            oGroup.Items.Item("NTStation").Text = m_oResMgr.GetString("ColStationID") & ": -"
            oGroup.Items.Item("NTUsername").Text = m_oResMgr.GetString("ColNTUsername") & ": -"
            oGroup.Items.Item("PageCount").Text = m_oResMgr.GetString("ColPageCount") & ": -"
            oGroup.Items.Item("Trained").Text = m_oResMgr.GetString("ColTrained") & ": -"
            oGroup.Items.Item("Batch").Text = m_oResMgr.GetString("ColBatch") & ": -"
            oGroup.Items.Item("BatchClass").Text = m_oResMgr.GetString("ColBatchClass") & ": -"
            oGroup.Items.Item("TrainClassification").Text = m_oResMgr.GetString("ColTrainClassification") & ": -"
            oGroup.Items.Item("TrainExtraction").Text = m_oResMgr.GetString("ColTrainExtraction") & ": -"
            oGroup.Items.Item("Comment").Text = m_oResMgr.GetString("ColComment") & ": -"
            oGroup.Items.Item("GroupValue").Text = m_oResMgr.GetString("ColGroupValue") & ": -"
        Else
            'Details:
            oGroup.Items.Item("InsertDate").Text = m_oResMgr.GetString("ColInsertDate") & ": " & oTrainDoc.InsertDate
            oGroup.Items.Item("NTStation").Text = m_oResMgr.GetString("ColStationID") & ": " & oTrainDoc.NTStation
            oGroup.Items.Item("NTUsername").Text = m_oResMgr.GetString("ColNTUsername") & ": " & oTrainDoc.NTUsername
            oGroup.Items.Item("PageCount").Text = m_oResMgr.GetString("ColPageCount") & ": " & oTrainDoc.PageCount
            oGroup.Items.Item("Trained").Text = m_oResMgr.GetString("ColTrained") & ": " & GetYesNoString(oTrainDoc.Completed)
            oGroup.Items.Item("Batch").Text = m_oResMgr.GetString("ColBatch") & ": " & oTrainDoc.BatchName
            oGroup.Items.Item("BatchClass").Text = m_oResMgr.GetString("ColBatchClass") & ": " & oTrainDoc.BatchClassName
            oGroup.Items.Item("TrainClassification").Text = m_oResMgr.GetString("ColTrainClassification") & ": " & GetYesNoString(oTrainDoc.TrainClassification)
            oGroup.Items.Item("TrainExtraction").Text = m_oResMgr.GetString("ColTrainExtraction") & ": " & GetYesNoString(oTrainDoc.TrainExtraction)
            oGroup.Items.Item("Comment").Text = m_oResMgr.GetString("ColComment") & ": " & oTrainDoc.TrainComment
            oGroup.Items.Item("GroupValue").Text = m_oResMgr.GetString("ColGroupValue") & ": " & oTrainDoc.GroupValue
        End If
    End Sub

    ''' <summary>
    ''' Booleans are shown with localized yes and no texts, the same texts
    ''' MarkCurrentDocumentAsTrained writes into the Trained column.
    ''' </summary>
    Private Function GetYesNoString(ByVal bValue As Boolean) As String
        If bValue Then
            Return m_oResMgr.GetString("yes")
        Else
            Return m_oResMgr.GetString("no")
        End If
    End Function

    ''' <summary>
    ''' Toolbar keys lead to the same Internal* handlers as the explorer-bar items, but some keys
    ''' differ between the two ("FilterOptions" here, "Filter" there; "AddtoTrainingSet2" here,
    ''' "AddtoTrainingSetNoDisplay" there); "AddToTrainingSet" runs the edit path.
    ''' </summary>
    Private Sub utmDocTraining_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmDocTraining.ToolClick
        Dim sKey As String = e.Tool.Key
        If (sKey = "Connect") Then
            InternalConnectNewSamplesDB()
        ElseIf (sKey = "Close") Then
            InternalCloseNewSamplesDB()
        ElseIf (sKey = "FilterOptions") Then
            InternalFilterOptions()
        ElseIf (sKey = "Refresh") Then
            InternalRefreshDocuments()
        ElseIf (sKey = "DeleteSamples") Then
            InternalDeleteSamples()
        ElseIf (sKey = "ValidateDocuments") Then
            InternalValidateSamples()
        ElseIf (sKey = "AddtoTrainingSet2") Then
            InternalAddToTrainingSet()
        ElseIf (sKey = "AddToTrainingSet") Then
            InternalEditDocument()
        End If
    End Sub

    ''' <summary>
    ''' The context menu's enabled states are recomputed just before it opens, so they match the
    ''' current selection.
    ''' </summary>
    Private Sub utmDocTraining_BeforeToolDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles utmDocTraining.BeforeToolDropdown
        Dim sKey As String = e.Tool.Key
        If (sKey = CONTEXTMENU_DOCUMENT) Then
            UpdateMenus()
        End If
    End Sub

    ''' <summary>
    ''' Runs from Load; each item key must match a key defined in the explorer bar's Tasks group, or
    ''' the lookup fails.
    ''' </summary>
    Private Sub LocalizeControls()
        uebOnLearn.Groups.Item("Tasks").Items.Item("Connect").Text = m_oResMgr.GetString("TaskConnect")
        uebOnLearn.Groups.Item("Tasks").Items.Item("Close").Text = m_oResMgr.GetString("TaskClose")
        uebOnLearn.Groups.Item("Tasks").Items.Item("Refresh").Text = m_oResMgr.GetString("TaskRefresh")
        uebOnLearn.Groups.Item("Tasks").Items.Item("Filter").Text = m_oResMgr.GetString("TaskFilter")
        uebOnLearn.Groups.Item("Tasks").Items.Item("AddToTrainingSet").Text = m_oResMgr.GetString("TaskAddToTrainingSet")
        uebOnLearn.Groups.Item("Tasks").Items.Item("AddtoTrainingSetNoDisplay").Text = m_oResMgr.GetString("TaskAddToTrainingSet2")
        uebOnLearn.Groups.Item("Tasks").Items.Item("ValidateDocument").Text = m_oResMgr.GetString("TaskValidateDocument")
        uebOnLearn.Groups.Item("Tasks").Items.Item("DeleteDocument").Text = m_oResMgr.GetString("TaskDeleteDocument")
    End Sub

    Private Sub LocalizeMenus()
        utmDocTraining.Tools("AddToTrainingSet").SharedProps.Caption = m_oResMgr.GetString("MenuAddToTrainingSet")
        utmDocTraining.Tools("FilterOptions").SharedProps.Caption = m_oResMgr.GetString("MenuFilterOptions")
        utmDocTraining.Tools("Refresh").SharedProps.Caption = m_oResMgr.GetString("MenuRefresh")
        utmDocTraining.Tools("DeleteSamples").SharedProps.Caption = m_oResMgr.GetString("MenuDeleteSamples")
        utmDocTraining.Tools("AddtoTrainingSet2").SharedProps.Caption = m_oResMgr.GetString("MenuAddToTrainingSet2")
        utmDocTraining.Tools("ValidateDocuments").SharedProps.Caption = m_oResMgr.GetString("MenuValidateDocuments")
        utmDocTraining.Tools("Connect").SharedProps.Caption = m_oResMgr.GetString("MenuConnect")
        utmDocTraining.Tools("Close").SharedProps.Caption = m_oResMgr.GetString("MenuClose")

        uebOnLearn.Groups.Item("Details").Text = m_oResMgr.GetString("GroupDetails")
        uebOnLearn.Groups.Item("Tasks").Text = m_oResMgr.GetString("GroupTasks")
        modToolbar.DefineAcceleratorKeys(utmDocTraining, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' Eleven columns in the order the comparer cases and the sub-items expect; the sorter is
    ''' created only if none is set yet, so an existing sort column and direction survive.
    ''' </summary>
    Private Sub ListViewInitialize()
        Dim ColWidth As Integer
        lvwSelFolder.Columns.Clear()
        ColWidth = 100
        lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColFilename"), ColWidth, HorizontalAlignment.Left)
        lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColTrained"), ColWidth, HorizontalAlignment.Center)
        lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColInsertDate"), ColWidth, HorizontalAlignment.Left)
        lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColTrainClassification"), ColWidth, HorizontalAlignment.Center)
        lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColTrainExtraction"), ColWidth, HorizontalAlignment.Center)
        lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColGroupValue"), ColWidth, HorizontalAlignment.Left)
        lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColStationID"), ColWidth, HorizontalAlignment.Left)
        lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColNTUsername"), ColWidth, HorizontalAlignment.Left)
        lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColPageCount"), ColWidth, HorizontalAlignment.Center)
        lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColBatch"), ColWidth, HorizontalAlignment.Left)
        lvwSelFolder.Columns.Add(m_oResMgr.GetString("ColBatchClass"), ColWidth, HorizontalAlignment.Left)
        If (lvwSelFolder.ListViewItemSorter Is Nothing) Then
            lvwSelFolder.ListViewItemSorter = New ListViewItemComparer(0)
        End If
        SetTrainDocDetails(Nothing)
    End Sub

    ''' <summary>
    ''' Overloads hides Control.Refresh, so Me.Refresh() inside this control reloads the sample list
    ''' and redraws the validation icons; it is not just a repaint.
    ''' </summary>
    Public Overloads Sub Refresh() Implements IRefresh.Refresh
        Me.RefreshDocuments()
    End Sub

    Private Sub uebOnLearn_GroupExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles uebOnLearn.GroupExpanded
    End Sub

    Private Sub uebOnLearn_GroupCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles uebOnLearn.GroupCollapsed
    End Sub

    ''' <summary>
    ''' Explorer-bar task keys are dispatched to the same handlers as the toolbar tools.
    ''' </summary>
    Private Sub uebOnLearn_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles uebOnLearn.ItemClick
        Dim sKey As String = e.Item.Key

        If (sKey = "Connect") Then
            InternalConnectNewSamplesDB()
        ElseIf (sKey = "Close") Then
            InternalCloseNewSamplesDB()
        ElseIf (sKey = "Refresh") Then
            InternalRefreshDocuments()
        ElseIf (sKey = "Filter") Then
            InternalFilterOptions()
        ElseIf (sKey = "AddToTrainingSet") Then
            InternalEditDocument()
        ElseIf (sKey = "AddtoTrainingSetNoDisplay") Then
            InternalAddToTrainingSet()
        ElseIf (sKey = "ValidateDocument") Then
            InternalValidateSamples()
        ElseIf (sKey = "DeleteDocument") Then
            InternalDeleteSamples()
        End If
    End Sub


    ''' <summary>
    ''' bProjectOK needs at least one row and a writable, saved project; Close additionally needs
    ''' the database open. m_oProject and m_oNewSamplesDB are used without checks, so
    ''' InitializeControl must have run.
    ''' </summary>
    Private Sub UpdateMenus()
        Dim bProjectOK As Boolean = False
        If m_DocCount > 0 AndAlso Not m_oProject.ReadOnly AndAlso Len(m_oProject.FileName) > 0 Then
            bProjectOK = True
        End If

        With utmDocTraining
            .Tools("Connect").SharedProps.Enabled = True
            .Tools("Close").SharedProps.Enabled = ((Not m_oProject.ReadOnly AndAlso Len(m_oProject.FileName) > 0) And m_oNewSamplesDB.IsOpen)
            .Tools("Refresh").SharedProps.Enabled = m_oNewSamplesDB.IsOpen
            .Tools("FilterOptions").SharedProps.Enabled = m_oNewSamplesDB.IsOpen

            .Tools("AddToTrainingSet").SharedProps.Enabled = (bProjectOK And m_bHasOCR And (lvwSelFolder.SelectedItems.Count = 1))
            .Tools("AddtoTrainingSet2").SharedProps.Enabled = (bProjectOK And (lvwSelFolder.SelectedItems.Count = 1))
            .Tools("ValidateDocuments").SharedProps.Enabled = (bProjectOK And (lvwSelFolder.SelectedItems.Count > 0))
            .Tools("DeleteSamples").SharedProps.Enabled = (bProjectOK And (lvwSelFolder.SelectedItems.Count > 0))
        End With
    End Sub

    ''' <summary>
    ''' Same enable rules as UpdateMenus, applied to the explorer-bar tasks, except that Close here
    ''' checks only the file name and the open database, not ReadOnly.
    ''' </summary>
    Private Sub UpdateTasks()
        Dim bEnabled As Infragistics.Win.DefaultableBoolean = Infragistics.Win.DefaultableBoolean.True
        Dim bDisabled As Infragistics.Win.DefaultableBoolean = Infragistics.Win.DefaultableBoolean.False
        Dim bProjectOK As Boolean = False

        If m_DocCount > 0 AndAlso Not m_oProject.ReadOnly AndAlso Len(m_oProject.FileName) > 0 Then
            bProjectOK = True
        End If

        uebOnLearn.Groups.Item("Tasks").Items.Item("Connect").Settings.Enabled = bEnabled
        uebOnLearn.Groups.Item("Tasks").Items.Item("Close").Settings.Enabled = IIf(Len(m_oProject.FileName) > 0 And m_oNewSamplesDB.IsOpen, bEnabled, bDisabled)
        uebOnLearn.Groups.Item("Tasks").Items.Item("Refresh").Settings.Enabled = IIf(m_oNewSamplesDB.IsOpen, bEnabled, bDisabled)
        uebOnLearn.Groups.Item("Tasks").Items.Item("Filter").Settings.Enabled = IIf(m_oNewSamplesDB.IsOpen, bEnabled, bDisabled)

        uebOnLearn.Groups.Item("Tasks").Items.Item("AddToTrainingSet").Settings.Enabled = IIf(bProjectOK And m_bHasOCR And (lvwSelFolder.SelectedItems.Count = 1), bEnabled, bDisabled)
        uebOnLearn.Groups.Item("Tasks").Items.Item("AddtoTrainingSetNoDisplay").Settings.Enabled = IIf(bProjectOK And (lvwSelFolder.SelectedItems.Count = 1), bEnabled, bDisabled)
        uebOnLearn.Groups.Item("Tasks").Items.Item("ValidateDocument").Settings.Enabled = IIf(bProjectOK And (lvwSelFolder.SelectedItems.Count > 0), bEnabled, bDisabled)
        uebOnLearn.Groups.Item("Tasks").Items.Item("DeleteDocument").Settings.Enabled = IIf(bProjectOK And (lvwSelFolder.SelectedItems.Count > 0), bEnabled, bDisabled)

    End Sub

    ''' <summary>
    ''' Columns, the details pane and task texts are set up at Load; the splitter color is set again
    ''' whenever the system colors change.
    ''' </summary>
    Private Sub ctlDocTrainingExBarCtrl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Splitter1.BackColor = SPLITTER_BACK_COLOR
        ListViewInitialize()
        LocalizeControls()
    End Sub

    Private Sub ctlDocTrainingExBarCtrl_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
        Splitter1.BackColor = SPLITTER_BACK_COLOR
    End Sub

End Class
