' Switches the main form's work area between document correction, training folder, knowledge base
' and reference set views, and turns toolbar clicks into actions on whichever view is showing.
' Explorer bar group clicks and menu tools go through SwitchToGroup, which calls DisplayControl.
' DisplayControl hides the previous control, binds the shared m_IDocViewer, m_IDocFolder and
' m_IRefresh references to the new view, and then sets tool and toolbar visibility from
' m_eDisplayMode. The tool click handler routes page, zoom, navigation and refresh commands
' through those references, so they act on whatever DisplayControl bound last. Option Strict Off
' permits the implicit tool conversion in the click handler.
Option Strict Off
Option Explicit On 

Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.Project
Imports Infragistics.Win.UltraWinExplorerBar
Imports Galtarix.Shared

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements IApplication
    Implements ITrainingDialog



    '*************************************************************
    ' frmMain:DisplayControl
    ' Purpose: Displays a control on the main form
    '*************************************************************
    Private Sub DisplayControl(ByVal CtrlName As eControlName)

        ' All three flags start False on each switch; only the Select cases that set them bring up
        ' the matching toolbars at the end of the method.
        Dim bToolbarDocTraining As Boolean
        Dim bToolbarRefSet      As Boolean
        Dim bDisplayViewerTB    As Boolean

        ' Asking for the view already shown does nothing, so tool and toolbar states are not
        ' recomputed. The name is stored before the Select, so a name with no matching case, such
        ' as CtrlNothing, is also recorded.
        If m_eControlName = CtrlName Then   'If same Control return
            Return
        End If

        m_eControlName = CtrlName           'Save new Control

        bToolbarDocTraining = False
        bToolbarRefSet = False
        bDisplayViewerTB = False

        ' The old control is hidden and its reference dropped, so a name with no matching case
        ' leaves the work area empty.
        If Not m_oCurrentControl Is Nothing Then    'If Control beeing cleared
            m_oCurrentControl.Visible = False       'De-activate control
            m_oCurrentControl = Nothing             'Remove Control reference
        End If

        '***** Disable control
        If CtlDocTrainingExBarCtrl1.Enabled Then    '2.6.0 Moved because of reported memory leak
            ' The training explorer bar control is disabled on every switch and re-enabled only in
            ' the document correction case below.
            CtlDocTrainingExBarCtrl1.Enabled = False
        End If

        '***** Remove references to control
        m_IDocViewer = Nothing
        ' Clearing these makes the page, zoom, document and highlighting tools do nothing unless
        ' the new view binds them. The knowledge base case binds none of the three.
        m_IDocFolder = Nothing
        m_IRefresh = Nothing

        ' Each case picks the visible control and the interfaces the tools act on. For
        ' CtrlReferenceSet, zoom and page tools go to CtlReferenceSet1, while Next Document and
        ' Refresh go to CtlReferenceSetExBarCtrl1. A name with no case leaves m_eDisplayMode at
        ' its previous value, so the tool Select below reapplies that earlier mode.
        Select Case CtrlName

            Case eControlName.CtrlDocCorrection     'Ability to display Document corrector

                m_oCurrentControl = CtlDocEditor1   'Doc correction part?,show it
                m_IDocViewer = CtlDocEditor1        'reference viewer
                m_IDocFolder = CtlDocTrainingExBarCtrl1   'reference folder
                ' In the correction view the editor opens with field editing switched off.
                CtlDocEditor1.SetAllowFieldEditing(False)

                bToolbarDocTraining = True
                m_eDisplayMode = eMainDisplayMode.ModeDocTraining
                m_IRefresh = CtlDocTrainingExBarCtrl1
                CtlDocTrainingExBarCtrl1.Enabled = True

            ' In the training folder view a single control acts as viewer, folder and refresh
            ' target, and no method toolbar is shown.
            Case eControlName.CtrlTrainingFolder    'Control for display of Trainingfolder

                m_oCurrentControl = CtlTrainsetFolder1  'Viewer control
                m_IDocViewer = CtlTrainsetFolder1       'Reference viewer
                m_IDocFolder = CtlTrainsetFolder1       'Reference folder
                m_eDisplayMode = eMainDisplayMode.ModeTrainingSet
                m_IRefresh = CtlTrainsetFolder1

            ' Only the control and the mode are set, so the Viewer toolbar and the Refresh tool
            ' are hidden further down.
            Case eControlName.CtrlKnowledgeBase     '* Knowledge base definition control visible

                m_oCurrentControl = CtlKnowledgeBaseDef1 'Knowledge base part?,show it
                m_eDisplayMode = eMainDisplayMode.ModeKnowledgeBase

            Case eControlName.CtrlReferenceSet      '* Reference set control visible is made visible

                m_oCurrentControl = CtlReferenceSet1    'Reference set part?,show it
                m_IDocViewer = CtlReferenceSet1         'reference viewer
                m_IDocFolder = CtlReferenceSetExBarCtrl1 'reference set folder
                bToolbarRefSet = True
                m_eDisplayMode = eMainDisplayMode.ModeReferenceSet
                m_IRefresh = CtlReferenceSetExBarCtrl1

        End Select

        ' The wait cursor covers the docking and first showing of the control. Dock Fill makes it
        ' take up the whole work area.
        If Not m_oCurrentControl Is Nothing Then    'Is control available?

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            m_oCurrentControl.Dock = DockStyle.Fill
            m_oCurrentControl.Visible = True    'Make control visible
            m_oCurrentControl.Focus()           'And focus
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If

        '* Modify the toolbar depending on the selected method

        With UltraToolbarsManager1

            ' Tool states follow the display mode, not the control name. A case changes only the
            ' tools it names. Knowledge base mode does not touch the training folder tools, so
            ' after ModeTrainingSet they stay visible.
            Select Case m_eDisplayMode

                Case eMainDisplayMode.ModeDocTraining  'Level 4 Mode

                    .Tools("Add Document to Training Set").SharedProps.Visible = True
                    ' The add tools stay visible but are disabled while the project is read-only.
                    .Tools("Add Document to Training Set").SharedProps.Enabled = Not m_oProject.ReadOnly
                    .Tools("Add to Training Set (no display)").SharedProps.Visible = True
                    .Tools("Add to Training Set (no display)").SharedProps.Enabled = Not m_oProject.ReadOnly
                    .Tools("Edit Reference Document").SharedProps.Visible = False
                    .Tools("Extract Document").SharedProps.Visible = False
                    .Tools("Extract Document").SharedProps.Enabled = False
                    .Tools("Extract Folder").SharedProps.Visible = False
                    .Tools("Stop Extraction").SharedProps.Visible = False
                    .Tools("New Training Folder").SharedProps.Visible = False
                    .Tools("Rename Training Folder").SharedProps.Visible = False
                    .Tools("Delete Training Folder").SharedProps.Visible = False
                    .Tools("Set as Default").SharedProps.Visible = False
                    .Tools("Exclude Folder from Training").SharedProps.Visible = False
                    .Tools("Refresh Training Set").SharedProps.Visible = False
                    .Tools("Edit Training Document").SharedProps.Visible = False
                    .Tools("Move Training Document").SharedProps.Visible = False
                    .Tools("Delete Training Document").SharedProps.Visible = False

                    .Tools("Document").SharedProps.Visible = True
                    .Tools("Document").SharedProps.Enabled = True

                Case eMainDisplayMode.ModeKnowledgeBase  'Level 1 Mode

                    ' Knowledge base mode hides the Document menu and disables adding and
                    ' extraction.
                    .Tools("Document").SharedProps.Visible = False
                    .Tools("Add Document to Training Set").SharedProps.Enabled = False
                    .Tools("Add to Training Set (no display)").SharedProps.Enabled = False
                    .Tools("Extract Document").SharedProps.Visible = False
                    .Tools("Extract Document").SharedProps.Enabled = False

                Case eMainDisplayMode.ModeReferenceSet 'Level 3 Mode

                    ' Reference set mode offers add with display, reference editing and
                    ' extraction, and hides the no-display add and all training folder tools.
                    .Tools("Add Document to Training Set").SharedProps.Visible = True
                    .Tools("Add Document to Training Set").SharedProps.Enabled = Not m_oProject.ReadOnly
                    .Tools("Add to Training Set (no display)").SharedProps.Visible = False
                    .Tools("Add to Training Set (no display)").SharedProps.Enabled = False
                    .Tools("Edit Reference Document").SharedProps.Visible = True
                    .Tools("Extract Document").SharedProps.Visible = True
                    .Tools("Extract Document").SharedProps.Enabled = True
                    .Tools("Extract Folder").SharedProps.Visible = True
                    .Tools("Stop Extraction").SharedProps.Visible = True
                    .Tools("New Training Folder").SharedProps.Visible = False
                    .Tools("Rename Training Folder").SharedProps.Visible = False
                    .Tools("Delete Training Folder").SharedProps.Visible = False
                    .Tools("Set as Default").SharedProps.Visible = False
                    .Tools("Exclude Folder from Training").SharedProps.Visible = False
                    .Tools("Refresh Training Set").SharedProps.Visible = False
                    .Tools("Edit Training Document").SharedProps.Visible = False
                    .Tools("Move Training Document").SharedProps.Visible = False
                    .Tools("Delete Training Document").SharedProps.Visible = False

                    .Tools("Document").SharedProps.Visible = True
                    .Tools("Document").SharedProps.Enabled = True

                ' Statistic and Templates modes are never assigned in this method. When they are
                ' current, only the Document menu is changed.
                Case eMainDisplayMode.ModeStatistic

                    .Tools("Document").SharedProps.Visible = False
                    .Tools("Document").SharedProps.Enabled = False

                Case eMainDisplayMode.ModeTemplates

                    .Tools("Document").SharedProps.Visible = False
                    .Tools("Document").SharedProps.Enabled = False

                Case eMainDisplayMode.ModeTrainingSet   'Level 2 Mode

                    ' Training set mode is the reverse of reference set mode: the training folder
                    ' and document tools show and the add and extract tools hide.
                    .Tools("Add Document to Training Set").SharedProps.Visible = False
                    .Tools("Add Document to Training Set").SharedProps.Enabled = False
                    .Tools("Add to Training Set (no display)").SharedProps.Visible = False
                    .Tools("Add to Training Set (no display)").SharedProps.Enabled = False
                    .Tools("Edit Reference Document").SharedProps.Visible = False
                    .Tools("Extract Document").SharedProps.Visible = False
                    .Tools("Extract Folder").SharedProps.Visible = False
                    .Tools("Stop Extraction").SharedProps.Visible = False
                    .Tools("New Training Folder").SharedProps.Visible = True
                    .Tools("Rename Training Folder").SharedProps.Visible = True
                    .Tools("Delete Training Folder").SharedProps.Visible = True
                    .Tools("Set as Default").SharedProps.Visible = True
                    .Tools("Exclude Folder from Training").SharedProps.Visible = True
                    .Tools("Refresh Training Set").SharedProps.Visible = True
                    .Tools("Edit Training Document").SharedProps.Visible = True
                    .Tools("Move Training Document").SharedProps.Visible = True
                    .Tools("Delete Training Document").SharedProps.Visible = True

                    .Tools("Document").SharedProps.Visible = True
                    .Tools("Document").SharedProps.Enabled = True

            End Select

        End With

        '* Hide or display the controls used for a control type
        If m_IDocViewer Is Nothing Then
            ' The Viewer toolbar is shown only when a viewer is bound. UpdateViewerToolbar then
            ' sets the enabled state of its tools for the new viewer.
            bDisplayViewerTB = False
        Else
            bDisplayViewerTB = True
            UpdateViewerToolbar()               'Check if tools are enabled
        End If

        ' The Refresh click calls m_IRefresh with no Nothing check, so this visibility is what
        ' keeps the tool out of reach when no refresh target is bound.
        If m_IRefresh Is Nothing Then
            UltraToolbarsManager1.Tools("Refresh").SharedProps.Visible = False
        Else
            UltraToolbarsManager1.Tools("Refresh").SharedProps.Visible = True
        End If

        '* Hide or display the Toolbars used for a method
        UltraToolbarsManager1.Toolbars("Viewer").Visible = bDisplayViewerTB
        ' The DocTraining toolbar appears only in the correction view and the ReferenceSet toolbar
        ' only in the reference set view.
        UltraToolbarsManager1.Toolbars("DocTraining").Visible = bToolbarDocTraining
        UltraToolbarsManager1.Toolbars("ReferenceSet").Visible = bToolbarRefSet


    End Sub


    ''' <summary>
    ''' Keeps the key of the item just checked. Because MouseUp clears it, the value is non-empty
    ''' only between the check and the release of the mouse button.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemCheckStateChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemCheckStateChanged
        If (e.Item.Checked) Then
            m_LastCheckedItem = e.Item.Key
        End If
    End Sub

    Private Sub UltraExplorerBar1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UltraExplorerBar1.MouseUp
        m_LastCheckedItem = ""
    End Sub

    ''' <summary>
    ''' Maps the three known group keys to SwitchToGroup. Any other key shows CtrlNothing, which
    ''' hides the current control and unbinds the viewer interfaces.
    ''' </summary>
    Private Sub UltraExplorerBar1_GroupClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles UltraExplorerBar1.GroupClick
        Select Case e.Group.Key

            Case "NewSamples"
                SwitchToGroup(eGroupName.GroupNewSamples)

            Case "Knowledge Bases"
                SwitchToGroup(eGroupName.GroupKnowledgeBase)

            Case "Reference Sets"
                SwitchToGroup(eGroupName.GroupReferenceSet)

            Case Else
                DisplayControl(eControlName.CtrlNothing)

        End Select
    End Sub

    ''' <summary>
    ''' Each case also selects its explorer bar group, so the menu tools that call this method keep
    ''' the explorer bar in step with the visible view.
    ''' </summary>
    Private Sub SwitchToGroup(ByVal NewGroup As eGroupName)
        Select Case NewGroup

            Case eGroupName.GroupNewSamples
                ' The training explorer bar control is shown only when the project has OLEnabled
                ' set. DisplayControl runs first and re-enables that control. The new samples are
                ' then loaded once, and the NewSamplesLoaded flag skips reloading on later
                ' switches.
                CtlDocTrainingExBarCtrl1.Visible = m_oProject.OLEnabled
                DisplayControl(eControlName.CtrlDocCorrection)
                If (Not CtlDocTrainingExBarCtrl1.NewSamplesLoaded) Then
                    CtlDocTrainingExBarCtrl1.DisplayNewSamples()
                End If
                UltraExplorerBar1.SelectedGroup = UltraExplorerBar1.Groups("NewSamples")

            Case eGroupName.GroupReferenceSet
                DisplayControl(eControlName.CtrlReferenceSet)
                UltraExplorerBar1.SelectedGroup = UltraExplorerBar1.Groups("Reference Sets")

            Case eGroupName.GroupKnowledgeBase
                ' The current knowledge group item is refreshed only when a project is loaded and
                ' has at least one class.
                If Not m_oProject Is Nothing Then
                    If m_oProject.ClassCount > 0 Then
                        CtlKnowledgeBaseExBarCtrl1.RefreshCurrentKnowledgeGroupItem()
                    End If
                End If
                ' The explorer bar's knowledge type decides between the knowledge base definition
                ' view and the training folder view. If it is neither, the view is left unchanged.
                If CtlKnowledgeBaseExBarCtrl1.KnowledgeType = ctlKnowledgeBaseExBarCtrl.eKnowledgeType.KnowledgeBase Then
                    DisplayControl(eControlName.CtrlKnowledgeBase)
                ElseIf CtlKnowledgeBaseExBarCtrl1.KnowledgeType = ctlKnowledgeBaseExBarCtrl.eKnowledgeType.TrainFolder Then
                    DisplayControl(eControlName.CtrlTrainingFolder)
                End If
                UltraExplorerBar1.SelectedGroup = UltraExplorerBar1.Groups("Knowledge Bases")

        End Select
    End Sub

    '*************************************************************
    ' frmMain:UltraToolbarsManager1_ToolClick
    ' Purpose: Event raised when the user uses toolbar tool
    ' Inputs:  sender    as Object
    '          e         as ToolClickEventArgs
    ' Returns: none
    '*************************************************************
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        ' While this flag is set, every tool click is ignored, including state button toggles.
        If m_bSkipToolEvents Then
            Return
        End If

        ' aToolBtn is used only by the Exclude Folder case to read the state button's checked
        ' value.
        Dim aToolBtn As Infragistics.Win.UltraWinToolbars.StateButtonTool
        Dim bModified As Boolean

        Select Case e.Tool.Key

            Case "Open Project"
                OnLoadProject()

            Case "Save Project"
                OnSaveProject("")

            Case "ProjectProperties"

                ' bModified is reset before the dialog and read after it. Only a True result
                ' updates the status bar lock image and tooltip from the project and marks the
                ' project as modified.
                bModified = False
                ProjectExt.OnProjectProperties(m_oProject, bModified)

                If bModified Then
                    StatusBar1.Panels("Info").Appearance.Image = ProjectExt.GetLockBitmap(m_oProject)
                    StatusBar1.Panels("Info").ToolTipText = ProjectExt.GetLockString(m_oProject)
                    ProjectModified(True)
                End If

            ' Closing runs the FormClosing and Closed handlers: the save prompt, the lock released
            ' and the settings saved.
            Case "Exit"
                Close()


            ' The ten recent-project keys map one to one to indexes 0 through 9.
            Case "RecentProj0"
                OnRecentProj(0)

            Case "RecentProj1"
                OnRecentProj(1)

            Case "RecentProj2"
                OnRecentProj(2)

            Case "RecentProj3"
                OnRecentProj(3)

            Case "RecentProj4"
                OnRecentProj(4)

            Case "RecentProj5"
                OnRecentProj(5)

            Case "RecentProj6"
                OnRecentProj(6)

            Case "RecentProj7"
                OnRecentProj(7)

            Case "RecentProj8"
                OnRecentProj(8)

            Case "RecentProj9"
                OnRecentProj(9)

            Case "ViewerRight"  'View Viewer at right side
                ' The viewer layout tools always act on CtlTrainsetFolder1, whichever view is
                ' showing, unlike the page and zoom tools, which go through m_IDocViewer.
                CtlTrainsetFolder1.SetViewerRight() 'DON't COPY, HAS SPECIAL CODE CTLREFSET.DOESN'T

            Case "ViewerBottom" 'View Viewer at bottom
                CtlTrainsetFolder1.SetViewerBottom()    'DON't COPY, HAS SPECIAL CODE CTLREFSET.DOESN'T

            Case "ViewerOff"    'Viewer off
                CtlTrainsetFolder1.SetViewerOff()       'DON't COPY, HAS SPECIAL CODE CTLREFSET.DOESN'T

            Case "Document Training"
                ' These menu entries reuse SwitchToGroup, so choosing a view from the menu behaves
                ' the same as clicking its explorer bar group.
                SwitchToGroup(eGroupName.GroupNewSamples)

            Case "Reference Set"
                SwitchToGroup(eGroupName.GroupReferenceSet)

            Case "Knowledge Bases"
                SwitchToGroup(eGroupName.GroupKnowledgeBase)

            Case "Contents"
                InternalShowHelp()

            Case "Info"
                ' The About box is given the file version read from the executing assembly's file
                ' on disk.
                m_IOEM.ShowAbout(Me, FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion)

            Case "Select Language"
                ShowLanguageDialog()

            Case "Previous Page"
                ' The page and zoom tools go to m_IDocViewer and the document tools to
                ' m_IDocFolder. Each is checked for Nothing because DisplayControl leaves them
                ' unbound in some views.
                If Not m_IDocViewer Is Nothing Then
                    m_IDocViewer.GotoPrevPage()
                End If

            Case "Next Page"
                If Not m_IDocViewer Is Nothing Then
                    m_IDocViewer.GotoNextPage()
                End If

            Case "Previous Document"
                If Not m_IDocFolder Is Nothing Then
                    m_IDocFolder.GotoPrevDoc()
                End If


            Case "Next Document"
                If Not m_IDocFolder Is Nothing Then
                    m_IDocFolder.GotoNextDoc()
                End If

            Case "Zoom In"
                If Not m_IDocViewer Is Nothing Then
                    m_IDocViewer.ZoomIn()
                End If

            Case "Zoom Out"
                If Not m_IDocViewer Is Nothing Then
                    m_IDocViewer.ZoomOut()
                End If

            Case "Best Fit"
                If Not m_IDocViewer Is Nothing Then
                    m_IDocViewer.SetBestFit()
                End If


            Case "Refresh"
                m_IRefresh.Refresh()


            Case "Add Document to Training Set"
                ' The Boolean picks whether the added document is displayed. The no-display tool
                ' is visible only in document training mode.
                InternalAddDocumentToTrainingSet(True)

            Case "Add to Training Set (no display)"
                InternalAddDocumentToTrainingSet(False)

            Case "Train Project"
                TrainProject()

            Case "ImportKnowledgeBase"
                OnImportKnowledgeBase()

            Case "CreateKnowledgeBase"
                OnCreateKnowledgeBase()

            Case "DeleteKnowledgeBase"
                OnDeleteKnowledgeBase()

            Case "SelectClassForExtractionTraining"
                OnSelectClassForExtractionTraining()

            Case "DisplayLicense"
                OnDisplayLicense()

            Case "InsertLicense"
                OnInsertLicense()

            Case "GenerateLicense"
                OnGenerateLicense()

            Case "Edit Reference Document" 'Edit Reference Doc.
                ' Reference editing goes straight to the reference set control in reference edit
                ' mode, not through m_IDocViewer.
                CtlReferenceSet1.EditDocument(dlgEditDocument.eEditMode.Reference)

            Case "Extract Document" 'Perform the extraction process for the displayed reference document.
                ExtractCurrentDocument()

            Case "Extract Folder" 'Perform the extraction for the complete document set.
                ExtractCurrentFolder()

            Case "Stop Extraction"
                StopExtraction()

            Case "No Highlighting"

                If Not m_IDocViewer Is Nothing Then
                    ' The highlighting tools change only the bound viewer's DisplayMode and are
                    ' ignored when no viewer is bound.
                    m_IDocViewer.DisplayMode = eDisplayMode.NONE
                End If

            Case "Trainings Mode"
                If Not m_IDocViewer Is Nothing Then
                    m_IDocViewer.DisplayMode = eDisplayMode.TRAINING
                End If

            Case "Test Settings"

                OnReferenceSettings()


            Case "New Training Folder"
                ' Training folder operations are handed to the knowledge base explorer bar
                ' control, which holds the folder selection.
                CtlKnowledgeBaseExBarCtrl1.OnNewTrainingFolder()

            Case "Rename Training Folder"
                CtlKnowledgeBaseExBarCtrl1.OnRenameTrainingFolder()

            Case "Delete Training Folder"
                CtlKnowledgeBaseExBarCtrl1.OnDeleteTrainingFolder()

            Case "Edit Training Document"
                OnEditTrainingDocument()

            Case "Move Training Document"
                OnMoveTrainingDocument()

            Case "Delete Training Document"
                OnDeleteTrainingDocument()

            Case "Refresh Training Set"
                CtlKnowledgeBaseExBarCtrl1.OnRefreshTrainingSet()
            Case "Set as Default"
                CtlKnowledgeBaseExBarCtrl1.OnSetDefaultTrainingFolder()

            Case "Exclude Folder from Training"
                ' Option Strict Off lets the tool be assigned to a StateButtonTool without a cast,
                ' and the conversion is checked at run time. The button's Checked value after the
                ' click is passed on as the exclude setting.
                aToolBtn = UltraToolbarsManager1.Tools("Exclude Folder from Training")
                CtlKnowledgeBaseExBarCtrl1.OnExcludeFolderFromTraining(aToolBtn.Checked())

        End Select

    End Sub

End Class
