' Runs document training, extraction and reference-set checking for the open project, and connects
' toolbar commands, sidebar events and viewer events to these tasks. Training one document follows
' a fixed order: check the fields, set up the subfields, validate, copy into the training set,
' reload the copy, retrain it and revalidate it, then mark the project modified. Extracting a
' single document or a whole reference folder first decides whether the XDocument still needs OCR.
' It then extracts, validates the reference document and refreshes its state icons. The methods
' share form state: the project, m_oExtrTrainClass and its name in sINVOICE_BASECLASS, the current
' control, the display mode, and m_bStopExtraction, which a stop command sets between folder
' iterations. The form also answers IApplication with a message box title, a registry root and a
' private folder.
#Region " Imports "

Imports System.IO
Imports System.IO.Path
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.OEM
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinStatusBar
Imports System.ComponentModel
Imports Galtarix.Locator.Table
Imports Galtarix.Cascade
Imports Galtarix.Locator

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.ProjectExtension.IApplication
    Implements Galtarix.ProjectExtension.ITrainingDialog

#Region " Member variables "

    ' Resource Manager
    ' Current Control

    '**********************************************************
    ' Path of the project
    '**********************************************************

#End Region 'Member variables

#Region "Trainset control"

    '********************************************************
    ' UpdateViewerToolbar
    ' Synchronize the viewer toolbar with the current state of 
    ' the folder, i.e. disable the previous/next document page
    ' commands if the current page is the first/last page.
    '********************************************************
    Private Sub UpdateViewerToolbar()
        ' Document navigation and page navigation are worked out separately. Each pair of flags
        ' starts False and is turned on only when there is a neighbour in that direction, so a
        ' missing folder or viewer disables both of its buttons.
        Dim bEnableNext, bEnablePrevious As Boolean
        ' The default is NoHighlighting, so the No Highlighting state button is checked when there
        ' is no viewer.
        Dim eDisplayMode As eDisplayMode = eDisplayMode.NoHighlighting

        bEnableNext = False
        bEnablePrevious = False
        If Not m_IDocFolder Is Nothing Then
            If m_IDocFolder.GetCurrentDocIndex > 0 Then bEnablePrevious = True
            ' Example: with 3 documents and current index 2, the test 2 < 2 fails, so Next is
            ' disabled, while Previous (2 > 0) stays enabled. A single document disables both.
            If m_IDocFolder.GetCurrentDocIndex < m_IDocFolder.GetDocCount - 1 Then bEnableNext = True
        End If
        UltraToolbarsManager1.Tools("Previous Document").SharedProps.Enabled = bEnablePrevious
        UltraToolbarsManager1.Tools("Next Document").SharedProps.Enabled = bEnableNext

        bEnableNext = False
        bEnablePrevious = False
        If Not m_IDocViewer Is Nothing Then
            If m_IDocViewer.GetCurrentPage > 0 Then bEnablePrevious = True
            If m_IDocViewer.GetCurrentPage < m_IDocViewer.GetPageCount - 1 Then bEnableNext = True
            eDisplayMode = m_IDocViewer.DisplayMode
        End If
        UltraToolbarsManager1.Tools("Previous Page").SharedProps.Enabled = bEnablePrevious
        UltraToolbarsManager1.Tools("Next Page").SharedProps.Enabled = bEnableNext

        Dim oState As StateButtonTool = Nothing
        ' Only these two display modes map to a state button. Any other mode leaves oState
        ' Nothing, and no button's checked state is touched.
        Select Case eDisplayMode
            Case eDisplayMode.NoHighlighting
                oState = UltraToolbarsManager1.Tools("No Highlighting")
            Case eDisplayMode.TrainingMode
                oState = UltraToolbarsManager1.Tools("Trainings Mode")
        End Select

        If Not oState Is Nothing Then
            oState.Checked = True
        End If
    End Sub


    '********************************************************
    ' PrepareXDocFields
    '********************************************************
    Private Sub PrepareXDocFields(ByVal XDoc As Cascade.XDoc.CscXDocument)
        ' Makes the XDocument's fields match those of m_oExtrTrainClass. Every class field missing
        ' from the document is created by name, then document fields with no class field of the
        ' same name are removed.
        Dim i, iCount As Integer

        iCount = m_oExtrTrainClass.Fields.Count
        For i = 0 To iCount - 1

            Dim sName As String
            sName = m_oExtrTrainClass.Fields.Item(i).Name
            If Not XDoc.Fields.Exists(sName) Then _
                XDoc.Fields.Create(sName)
        Next 'i
        ' Idea to remove subfields which are not defined in the class
        ' very less complicated
        ' Here the disadvantage that no meta data from subfields can be used
        If XDoc.Fields.Count > m_oExtrTrainClass.Fields.Count Then
            iCount = XDoc.Fields.Count
            ' The loop walks backwards so that removing index i does not shift the indexes still
            ' to be visited. For example, with 5 fields, removing index 3 leaves indexes 0 to 2 in
            ' place.
            For i = iCount - 1 To 0 Step -1
                Dim sName As String
                sName = XDoc.Fields.ItemByIndex(i).Name
                If Not m_oExtrTrainClass.Fields.ItemExists(sName) Then _
                    XDoc.Fields.Remove(i)
            Next 'i
        End If
    End Sub

    ''' <summary>
    ''' Works on the XDocument currently shown in CtlDocEditor1 rather than on oTrainDoc. It passes
    ''' bCancel through so the caller learns whether the user cancelled.
    ''' </summary>
    Private Sub AddTrainDocToTrainingSet(ByVal oTrainDoc As Galtarix.Mailroom.NewSamples.TrainDoc, _
                                        ByRef bCancel As Boolean)

        Dim oXDoc As Cascade.XDoc.CscXDocument
        oXDoc = Me.CtlDocEditor1.XDocument

        ' When the user presses the "add current document to training set" button,
        ' a save action is assumed and the result is saved in the xml document file.
        AddCurrentDocumentToTrainingSet(oXDoc, eDocumentSource.OnlineLearning, bCancel)
    End Sub

    ' Add current document to trainingset
    ' eDocSource = AutoLearning: the currentdocument was modified during AutoLearning
    '              in this case no MessageBox should be displayed 
    ' eDocSource = OnlineLearning: the currentdocument was modified during OnlineLearning 
    '              in this case the MessageBox should be displayed
    Private Sub AddCurrentDocumentToTrainingSet(ByVal oXDoc As Cascade.XDoc.CscXDocument, ByVal eDocSource As eDocumentSource, ByRef bCancel As Boolean)
        Dim sValidationMessage As String
        sValidationMessage = Nothing

        ' A read-only project stops here before anything changes. A Nothing document then returns
        ' silently, without a message.
        If m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("ProjectIsReadonly"), MsgBoxStyle.Information, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        If oXDoc Is Nothing Then Exit Sub

        Dim Answer As DialogResult

        ' Only online learning asks before retraining a document already marked as trained.
        ' Auto-learning goes ahead without asking, and any answer other than Yes leaves everything
        ' unchanged.
        If eDocSource = eDocumentSource.OnlineLearning AndAlso Me.CtlDocTrainingExBarCtrl1.IsCurrentDocTrained Then

            Answer = MessageBox.Show(m_oResMgr.GetString("InfoDocumentAlreadyTrained"), _
                                MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If Answer <> Windows.Forms.DialogResult.Yes Then _
                Exit Sub
        End If

        ' This check comes before the subfields are set up and before the copy, so a document
        ' lacking class fields never reaches the training set.
        If Not modInvoiceTraining.CheckFieldsOfClass(oXDoc, m_oExtrTrainClass) Then
            Dim sMessageText As String
            sMessageText = m_oResMgr.GetString("ErrorMissingFieldsInXDoc")
            ' When in an XDoc, fields are missing than the DocType selection isn't possible (error message).
            MessageBox.Show(sMessageText, MsgBoxTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The training subfields have to be set up before the document is validated,
        ' otherwise the validation fails because of an empty training image.
        SetupTrainingSubfields(oXDoc, m_oExtrTrainClass, m_oProject)

        'Before the document is copied to the trainingset, the validation has to be executed
        'Otherwise, there will be the ERROR-Message from OnlineLearning and the validation message,
        'what is very confusing for the user
        If Not ValidateSingleDocument(oXDoc, m_oExtrTrainClass, sValidationMessage) Then
            ' A validation failure becomes a three-way choice. Yes adds the document anyway, No
            ' skips only this document, and Cancel also sets bCancel True so the caller can stop a
            ' longer run. bCancel is reset to False first, so its value on exit reflects only this
            ' prompt.
            Dim sMsg As String = String.Format(m_oResMgr.GetString("InvalidTrainingDoc"), sValidationMessage)
            bCancel = False
            Answer = MessageBox.Show(sMsg, MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
            If Answer = Windows.Forms.DialogResult.No Then
                Exit Sub
            ElseIf Answer = Windows.Forms.DialogResult.Cancel Then
                bCancel = True
                Exit Sub
            End If
        End If

        Dim sTrainingsetPath As String
        ' CopyToTrainingSet returns the path of the copy. From here on, the reloaded copy is
        ' trained and validated, not oXDoc.
        sTrainingsetPath = CopyToTrainingSet(oXDoc, m_oExtrTrainClass, m_oProject)
        ' Load the XDoc from the TrainingSet to use filenames/-path from TrainingSet for
        ' calculation of image and locator dimension and position data
        Dim oTrainXDoc = New Cascade.XDoc.CscXDocument()
        oTrainXDoc.Load(sTrainingsetPath)

        ' Retrain this single document
        TrainSingleDocument(oTrainXDoc, m_oExtrTrainClass)
        ' Validate
        Dim sLastValidationError As String = Nothing
        Dim bIsValid As Boolean
        ' The second validation checks the trained copy. A failure is not shown but recorded
        ' through AppendValidationError under the copy's file name, and only when a non-empty
        ' message came back.
        bIsValid = ValidateSingleDocument(oTrainXDoc, m_oExtrTrainClass, sLastValidationError)
        If Not bIsValid AndAlso Not sLastValidationError Is Nothing _
        AndAlso sLastValidationError.Length > 0 Then
            AppendValidationError(oTrainXDoc.FileName, sLastValidationError)
        End If

        ' Only online-learned documents get the trained mark in the training sidebar. That mark is
        ' what the already-trained prompt above reads on the next call for the same document.
        If eDocSource = eDocumentSource.OnlineLearning Then
            Me.CtlDocTrainingExBarCtrl1.MarkCurrentDocumentAsTrained()
        End If
        ' The project is marked modified even when the second validation failed, because the copy
        ' was already added to the training set.
        Me.ProjectModified(True)
    End Sub

    '********************************************************
    ' TrainProject
    '********************************************************
    Private Sub TrainProject()
        ' Runs TrainAll for the whole project in a progress dialog owned by this form. The
        ' training-set folder and the knowledge base list are then refreshed, so they show the
        ' state after training.
        Dim sInstanceTitle As String = Nothing
        sInstanceTitle = m_oResMgr.GetString("Train Project")

        Dim fDlg As New dlgProgress


        fDlg.TrainAll(m_oProject, sInstanceTitle, Nothing, Me)
        Me.CtlTrainsetFolder1.Refresh()
        Me.CtlKnowledgeBaseDef1.InitializeKnowledgeBaseList(m_oProject, m_oProjectExt, CtlKnowledgeBaseExBarCtrl1, m_oExtrTrainClass)

        Me.ProjectModified(True)

    End Sub

#End Region 'Trainset Control

#Region " Extraction "

    ''' <summary>
    ''' The license and knowledge-base commands in this region are passed straight to
    ''' CtlKnowledgeBaseDef1. This form keeps no state of its own for them.
    ''' </summary>
    Public Sub OnDisplayLicense() Implements Galtarix.ProjectExtension.IApplication.OnDisplayLicense
        Me.CtlKnowledgeBaseDef1.DisplayLicense()
    End Sub

    Public Sub OnInsertLicense() Implements Galtarix.ProjectExtension.IApplication.OnInsertLicense
        Me.CtlKnowledgeBaseDef1.InsertLicense()
    End Sub

    Public Sub OnGenerateLicense() Implements Galtarix.ProjectExtension.IApplication.OnGenerateLicense
        Me.CtlKnowledgeBaseDef1.GenerateLicense()
    End Sub

    Private Sub OnImportKnowledgeBase()
        Me.CtlKnowledgeBaseDef1.ImportKnowledgeBase()
    End Sub

    Private Sub OnCreateKnowledgeBase()
        Me.CtlKnowledgeBaseDef1.CreateKnowledgeBase()
    End Sub

    Private Sub OnDeleteKnowledgeBase()
        Me.CtlKnowledgeBaseDef1.DeleteKnowledgeBase()
    End Sub

    Private Sub OnSelectClassForExtractionTraining()
        ' The dialog starts with the current class name and reports through
        ' bClearDocumentsAccepted whether the user agreed to clearing documents. The class changes
        ' only when a class was returned and that flag is True.
        Dim bClearDocumentsAccepted As Boolean

        Dim oExtractionClass As CscClass

        Dim fSelect As New dlgSelectForExtractionTraining
        oExtractionClass = fSelect.GetExtractionClass(Me, m_oProject, m_oExtrTrainClass.Name, bClearDocumentsAccepted)
        ' The dialog is disposed right away because its result is already held in
        ' oExtractionClass.
        fSelect.Dispose()
        fSelect = Nothing

        If Not oExtractionClass Is Nothing And bClearDocumentsAccepted Then
            ' m_oExtrTrainClass and sINVOICE_BASECLASS are only replaced after the new class has
            ' been initialized. If that throws, the exception is shown and the previous class is
            ' initialized again and stays in use.
            Try
                InitializeExtractionClass(oExtractionClass)
                m_oExtrTrainClass = oExtractionClass
                sINVOICE_BASECLASS = m_oExtrTrainClass.Name
            Catch ex As Exception
                Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
                InitializeExtractionClass(m_oExtrTrainClass)
            End Try
        End If
    End Sub

#End Region 'Extraction

#Region "Reference set control"

#Region "ReferenceSet extraction"

    '**************************************************************
    ' Extract current reference folder
    '**************************************************************
    Private Sub ExtractCurrentFolder()
        ' Runs only while the reference-set view is current, because documents are read from
        ' CtlReferenceSet1 and stepped through with CtlReferenceSetExBarCtrl1.
        If Not m_oCurrentControl Is CtlReferenceSet1 Then Exit Sub

        ' The flag is reset before the loop, so a stop request left over from an earlier run does
        ' not end this one at once.
        m_bStopExtraction = False

        Dim iCount, iPos As Integer

        ' Each command is disabled both on the toolbar and in the sidebar menu, so neither can
        ' start another edit or extraction while the loop runs. Stop Extraction is the only
        ' command switched on.
        UltraToolbarsManager1.Tools("Edit Reference Document").SharedProps.Enabled = False
        Me.CtlReferenceSetExBarCtrl1.EnableMenuEditReferenceDocument = False
        UltraToolbarsManager1.Tools("Extract Document").SharedProps.Enabled = False
        Me.CtlReferenceSetExBarCtrl1.EnableMenuExtractDocument = False

        UltraToolbarsManager1.Tools("Extract Folder").SharedProps.Enabled = False
        Me.CtlReferenceSetExBarCtrl1.EnableMenuExtractFolder = False
        UltraToolbarsManager1.Tools("Stop Extraction").SharedProps.Enabled = True
        Me.CtlReferenceSetExBarCtrl1.EnableMenuStopExtraction = True

        Dim bExtractOnly As Boolean
        Dim sClass As String = Nothing

        Try
            Dim sFile As String
            Dim XDoc As Cascade.XDoc.CscXDocument

            iCount = Me.CtlReferenceSetExBarCtrl1.GetDocCount()
            StatusBar1.Panels("ProgressDocs").ProgressBarInfo.Maximum = iCount
            StatusBar1.Panels("ProgressDocs").Visible = True
            ' The loop starts at the selected document, not at the first one, and moves forward
            ' with GotoNextDoc at the end of each pass. Example: with 10 documents and current
            ' index 4, documents 4 to 9 are processed, six in all.
            For iPos = Me.CtlReferenceSetExBarCtrl1.GetCurrentDocIndex() To iCount - 1

                StatusBar1.Panels("ProgressDocs").ProgressBarInfo.Label = String.Format(m_oResMgr.GetString("LabelDocuments"), iPos, iCount)
                ' The value is iPos + 1, so the bar reaches Maximum (iCount) on the last document.
                ' The label receives iPos and iCount as its format arguments.
                StatusBar1.Panels("ProgressDocs").ProgressBarInfo.Value = iPos + 1

                ' The XDocument is read again on every pass because GotoNextDoc changes the
                ' document that CtlReferenceSet1 holds.
                XDoc = Me.CtlReferenceSet1.XDocument
                sFile = XDoc.FileName
                sFile = Path.GetFileName(sFile)

                ' Read the representations

                If XDoc.Representations.Count = 0 _
                    OrElse XDoc.Representations.Count = 1 AndAlso XDoc.Words.Count = 0 Then

                    'Initialize OCR-Engine if not already done
                    If Not modOCR.Initialized Then
                        DisplayStatusMessage(m_oResMgr.GetString("StatusInfoInitializingEngine"))
                    End If

                    ' This branch runs when the document has no representation, or exactly one
                    ' with no words, so its text must still be read. The page-recognizing object
                    ' is kept in m_oPageRecognizing and the OCR progress panel is shown; otherwise
                    ' the existing text is only extracted.
                    m_oPageRecognizing = modOCR.PageRecognizing
                    DisplayStatusMessage(String.Format(m_oResMgr.GetString("StatusInfoReadAndExtractDocument"), sFile))
                    StatusBar1.Panels("ProgressOCR").Visible = True
                    bExtractOnly = False
                Else
                    DisplayStatusMessage(String.Format(m_oResMgr.GetString("StatusInfoExtractDocument"), sFile))
                    StatusBar1.Panels("ProgressOCR").Visible = False
                    bExtractOnly = True
                End If

                ' Extract the invoice
                ExtractDocument(XDoc, m_oProject, sClass)

                ' After ExtractDocument has run with sClass, the sidebar's extraction class name
                ' is set only when sClass differs from sINVOICE_BASECLASS.
                If sClass <> sINVOICE_BASECLASS Then
                    Me.CtlReferenceSetExBarCtrl1.ExtractionClassName = sClass
                End If

                ' Validate
                Dim RefDocument As clsRefDocument
                RefDocument = Me.CtlReferenceSetExBarCtrl1.RefDocument
                ' The reference document is validated against m_oReferenceSettings. The folder
                ' icon and the editor display are then refreshed from that result.
                RefDocument.ValidateDocument(m_oReferenceSettings)
                ' Set Icon in Folder
                Me.CtlReferenceSetExBarCtrl1.RefreshCurrentDocState()
                ' Set Icon in Editor
                Me.CtlReferenceSet1.DisplayExtractionResults()

                ' DoEvents lets the window repaint and handle a Stop Extraction click during the
                ' loop. That click sets m_bStopExtraction, which is checked right after.
                System.Windows.Forms.Application.DoEvents()

                If m_bStopExtraction Then
                    Exit For
                Else
                    ' There is no GotoNextDoc after the last document, so the selection stays on
                    ' it.
                    If iPos < iCount - 1 Then
                        Me.CtlReferenceSetExBarCtrl1.GotoNextDoc()
                    End If
                End If
            Next 'iPos

        Catch ex As Exception
            ' An exception ends the whole loop. It is shown here, and the restore steps below
            ' still run.
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

        ' Status panels and commands are restored the same way after a normal finish, a stop or an
        ' error.
        DisplayStatusMessage("")

        StatusBar1.Panels("ProgressDocs").Visible = False
        StatusBar1.Panels("ProgressOCR").Visible = False

        UltraToolbarsManager1.Tools("Edit Reference Document").SharedProps.Enabled = True
        Me.CtlReferenceSetExBarCtrl1.EnableMenuEditReferenceDocument = True
        UltraToolbarsManager1.Tools("Extract Document").SharedProps.Enabled = True
        Me.CtlReferenceSetExBarCtrl1.EnableMenuExtractDocument = True
        UltraToolbarsManager1.Tools("Extract Folder").SharedProps.Enabled = True
        Me.CtlReferenceSetExBarCtrl1.EnableMenuExtractFolder = True

        UltraToolbarsManager1.Tools("Stop Extraction").SharedProps.Enabled = False
        Me.CtlReferenceSetExBarCtrl1.EnableMenuStopExtraction = False

    End Sub

    '**************************************************************
    ' Stop extraction of the current reference folder
    '**************************************************************
    Private Sub StopExtraction()
        ' Only sets the flag. ExtractCurrentFolder checks it after finishing the current document,
        ' so a stop never interrupts a document midway.
        m_bStopExtraction = True
    End Sub

    '**************************************************************
    ' Extract current document
    '**************************************************************
    Private Sub ExtractCurrentDocument()
        Dim bExtractOnly As Boolean

        Dim oXDoc As Cascade.XDoc.CscXDocument = Nothing

        m_bStopExtraction = False

        ' The document comes from whichever view is current, the training editor or the reference
        ' set. Any other current control gives Nothing and the warning below.
        If Me.m_oCurrentControl Is CtlDocEditor1 Then
            oXDoc = CtlDocEditor1.XDocument
        ElseIf Me.m_oCurrentControl Is CtlReferenceSet1 Then
            oXDoc = CtlReferenceSet1.XDocument
        End If

        If oXDoc Is Nothing Then
            MessageBox.Show(m_oResMgr.GetString("No current document"), _
                            MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        UltraToolbarsManager1.Tools("Extract Document").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("Extract Folder").SharedProps.Enabled = False

        ' Repaints before the long extraction, so the wait cursor and the disabled commands show
        ' at once.
        Me.Refresh()

        If Me.m_oCurrentControl Is CtlReferenceSet1 Then
            Me.CtlReferenceSetExBarCtrl1.EnableMenuExtractDocument = False
            Me.CtlReferenceSetExBarCtrl1.EnableMenuExtractFolder = False
        End If

        Dim sFile As String
        sFile = oXDoc.FileName
        sFile = Path.GetFileName(sFile)

        ' Read the representations
        If oXDoc.Representations.Count = 0 _
                    OrElse oXDoc.Representations.Count = 1 AndAlso oXDoc.Words.Count = 0 Then
            ' Uses the same rule as the folder loop: a document with no representation, or one
            ' representation without words, is read by OCR before extraction.
            If Not modOCR.Initialized Then
                DisplayStatusMessage(m_oResMgr.GetString("StatusInfoInitializingFREngine"))
            End If

            m_oPageRecognizing = modOCR.PageRecognizing
            DisplayStatusMessage(String.Format(m_oResMgr.GetString("StatusInfoReadAndExtractDocument"), sFile))
            StatusBar1.Panels("ProgressOCR").Visible = True
            bExtractOnly = False
        Else
            DisplayStatusMessage(String.Format(m_oResMgr.GetString("StatusInfoExtractDocument"), sFile))
            bExtractOnly = True
        End If

        ' Extract the document
        Dim sClassName As String = Nothing
        Try
            ExtractDocument(oXDoc, m_oProject, sClassName)
        Catch ex As Exception
            ' Shown here, so the cursor and the extract commands below are restored.
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

        ' The class name is set after every run, including one that threw, in which case
        ' sClassName may still be Nothing.
        Me.CtlReferenceSetExBarCtrl1.ExtractionClassName = sClassName

        StatusBar1.Panels("ProgressOCR").Visible = False
        DisplayStatusMessage("")

        ' Cleared after the single document, so recognition events are no longer tied to this run.
        m_oPageRecognizing = Nothing

        UltraToolbarsManager1.Tools("Extract Document").SharedProps.Enabled = True
        UltraToolbarsManager1.Tools("Extract Folder").SharedProps.Enabled = True

        ' After extraction the training editor only redraws its fields in its current display
        ' mode. The reference view also re-enables its menu items, validates the document and
        ' refreshes its icons, as the folder loop does.
        If Me.m_oCurrentControl Is CtlDocEditor1 Then
            Me.CtlDocEditor1.RefreshFields(Me.CtlDocEditor1.DisplayMode)
        ElseIf Me.m_oCurrentControl Is CtlReferenceSet1 Then
            Me.CtlReferenceSetExBarCtrl1.EnableMenuExtractDocument = True
            Me.CtlReferenceSetExBarCtrl1.EnableMenuExtractFolder = True
            ' Validate
            Me.CtlReferenceSetExBarCtrl1.RefDocument.ValidateDocument(m_oReferenceSettings)
            Me.CtlReferenceSetExBarCtrl1.RefreshCurrentDocState()
            Me.CtlReferenceSet1.DisplayExtractionResults()
        End If

        Me.Cursor = Cursors.Default

    End Sub

    '**************************************************************
    ' Add current document to trainings set
    '**************************************************************
    Private Sub InternalAddDocumentToTrainingSet(ByVal bDisplay As Boolean)
        Dim bCancel As Boolean
        ' In reference-set mode the document opens in the edit dialog in train mode. In
        ' document-training mode, bDisplay chooses between opening the editor and adding directly.
        ' Other modes do nothing, and bCancel is not used afterwards.
        If Me.m_eDisplayMode = eMainDisplayMode.ModeReferenceSet Then
            Me.CtlReferenceSet1.EditDocument(dlgEditDocument.eEditMode.eEditModeTrain)
        ElseIf Me.m_eDisplayMode = eMainDisplayMode.ModeDocTraining Then
            If bDisplay Then
                Me.CtlDocTrainingExBarCtrl1.OnEditCurrentDocument()
            Else
                AddCurrentDocumentToTrainingSet(Me.CtlDocEditor1.XDocument, eDocumentSource.OnlineLearning, bCancel)
            End If
        End If
    End Sub

    Private Sub OnEditTrainingDocument()
        Me.CtlTrainsetFolder1.OnEditCurrentDocument()
    End Sub

    Private Sub OnMoveTrainingDocument()
        Me.CtlTrainsetFolder1.OnMoveCurrentDocument()
    End Sub

    Private Sub OnDeleteTrainingDocument()
        Me.CtlTrainsetFolder1.OnDeleteCurrentDocument()
    End Sub

    Private Sub OnReferenceSettings()
        ' The settings are saved only when the dialog reports True.
        If dlgReferenceSettings.ShowResSettingsDialog(m_oReferenceSettings, Me.m_oProject, Me) Then
            SaveReferenceSettings()
        End If
    End Sub

    Private Sub SaveReferenceSettings()
        ' Settings are written only for a writable project that has a file name. They go to
        ' RefSettings.xml in m_ProjectBasePath and overwrite any earlier file there.
        If Not m_oProject.ReadOnly AndAlso Len(m_oProject.FileName) > 0 Then
            Dim sFile As String
            sFile = m_ProjectBasePath & "\RefSettings.xml"
            m_oReferenceSettings.Save(sFile)
        End If
    End Sub

    Private Sub CtlReferenceSetExBarCtrl1_OnAddToTrainingFolder() Handles CtlReferenceSetExBarCtrl1.OnAddToTrainingFolder
        InternalAddDocumentToTrainingSet(True)
    End Sub

    Private Sub CtlReferenceSetExBarCtrl1_OnDisplayRefSetFolder(ByRef bCanceled As Boolean) Handles CtlReferenceSetExBarCtrl1.OnDisplayRefSetFolder
        bCanceled = False

        Dim sRefSetPath As String
        ' The folder dialog starts at the last reference path stored in the user's settings under
        ' the same key that RegRoot returns. An empty default is used when nothing is stored yet.
        sRefSetPath = Galtarix.Shared.Registry.GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "ReferencePath", "")

        FolderBrowserDialog1.Description = m_oResMgr.GetString("Select reference folder")
        FolderBrowserDialog1.ShowNewFolderButton = False
        FolderBrowserDialog1.SelectedPath = sRefSetPath
        ' Cancelling the dialog sets bCanceled True and never calls the sidebar control.
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            bCanceled = True
            Exit Sub
        End If

        Me.CtlReferenceSetExBarCtrl1.DisplayReferenceFolder(FolderBrowserDialog1.SelectedPath, bCanceled)
        ' The chosen path is remembered only when DisplayReferenceFolder leaves bCanceled False.
        If Not bCanceled Then
            Galtarix.Shared.Registry.SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0\KBAdmin", "Settings", "ReferencePath", FolderBrowserDialog1.SelectedPath)
        End If
    End Sub

    Private Sub CtlReferenceSetExBarCtrl1_OnExtractDocument() Handles CtlReferenceSetExBarCtrl1.OnExtractDocument
        Me.ExtractCurrentDocument()
    End Sub

    Private Sub CtlReferenceSetExBarCtrl1_OnExtractFolder() Handles CtlReferenceSetExBarCtrl1.OnExtractFolder
        Me.ExtractCurrentFolder()
    End Sub

    Private Sub CtlReferenceSetExBarCtrl1_OnStopExtraction() Handles CtlReferenceSetExBarCtrl1.OnStopExtraction
        Me.StopExtraction()
    End Sub

    Private Sub CtlReferenceSetExBarCtrl1_OnSetStatusInfo(ByVal sInfo As String) Handles CtlReferenceSetExBarCtrl1.OnSetStatusInfo
        DisplayStatusMessage(sInfo)
    End Sub

    Private Sub CtlReferenceSetExBarCtrl1_OnSaveReferenceSettings() Handles CtlReferenceSetExBarCtrl1.OnSaveReferenceSettings
        SaveReferenceSettings()
    End Sub

    Private Sub CtlReferenceSetExBarCtrl1_OnEditDocument(ByVal eEditMode As Galtarix.ProjectExtension.dlgEditDocument.eEditMode) Handles CtlReferenceSetExBarCtrl1.OnEditDocument
        Me.CtlReferenceSet1.EditDocument(eEditMode)
    End Sub

#End Region 'ReferenceSet extraction

#Region "Locator Manager"

    '********************************************************
    ' GetLocatorStringsForClass
    '********************************************************
    Private Function GetLocatorStringsForClass(ByVal oClass As CscClass) As List(Of String)
        ' Returns the class's locator names in index order, skipping derived locators and the one
        ' named "<Script>". A class with no such locators gives an empty list.
        Dim i As Integer
        Dim oLocatorDef As Galtarix.Cascade.Project.CscLocatorDef
        Dim oLocatorStringList As New List(Of String)

        For i = 0 To oClass.Locators.Count - 1
            oLocatorDef = oClass.Locators.Item(i)

            ' Only add locators which are neither derived nor the script locator
            If Not oLocatorDef.Derived And _
            Not oLocatorDef.Name = "<Script>" Then
                oLocatorStringList.Add(oLocatorDef.Name)
            End If
        Next

        Return oLocatorStringList
    End Function

    '********************************************************
    ' m_ILocatorDlg_Modified
    '********************************************************
    Private Sub m_ILocatorDlg_Modified() Handles m_ILocatorDlg.Modified
        ProjectModified(True)
    End Sub

#End Region    'Locator Manager

#Region " Edit document "

    '********************************************************
    ' CtlDocEditor1_XDocChanged
    '********************************************************
    Private Sub CtlDocEditor1_XDocChanged(ByRef bSaveChanges As Boolean) Handles CtlDocEditor1.XDocChanged


        ' The editor asks whether to keep its changes. Only Yes sets bSaveChanges; any other
        ' answer leaves it as the editor passed it in.
        Dim Answer As DialogResult

        Dim sMessageText As String
        sMessageText = m_oResMgr.GetString("SaveChangesToDocument?")
        Answer = MessageBox.Show(sMessageText, _
                                        MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If Answer = Windows.Forms.DialogResult.Yes Then
            bSaveChanges = True

        End If

    End Sub

    Private Function GetFieldDef(ByVal sClassName As String, _
                                        ByVal sFieldName As String) As Galtarix.Cascade.Project.CscFieldDef
        Dim oClass As CscClass = Me.m_oProject.ClassByName(sClassName)

        ' The field is looked up in the class named by sClassName. Nothing is returned when that
        ' class has no field with this name.
        If oClass.Fields.ItemExists(sFieldName) Then
            Return oClass.Fields.ItemByName(sFieldName)
        End If

        Return Nothing
    End Function

#End Region 'Edit document

#Region " CtlReferenceSet1 events "
    Private Sub CtlReferenceSet1_OnEditDocument(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByRef EditResult As Galtarix.ProjectExtension.dlgEditDocument.eEditResult, ByVal EditMode As Galtarix.ProjectExtension.dlgEditDocument.eEditMode) Handles CtlReferenceSet1.OnEditDocument

        ' For a read-only project, EditResult is left as the caller passed it.
        If Me.m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("ProjectIsReadonly"), MsgBoxStyle.Information, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        ' A single edit dialog is kept in m_oEditDlg and reused on later calls.
        If m_oEditDlg Is Nothing Then _
            m_oEditDlg = New dlgEditDocument

        Dim bCanGoNext As Boolean
        ' Whether the dialog may go to the previous or next document is read from the toolbar
        ' buttons, which UpdateViewerToolbar keeps in step with the folder.
        bCanGoNext = UltraToolbarsManager1.Tools("Next Document").SharedProps.Enabled

        Dim bCanGoPrev As Boolean
        bCanGoPrev = UltraToolbarsManager1.Tools("Previous Document").SharedProps.Enabled

        Dim oClass As Galtarix.Cascade.Project.CscClass
        Dim oRefDocument As clsRefDocument
        oRefDocument = Me.CtlReferenceSetExBarCtrl1.RefDocument

        ' The dialog edits against the reference document's extraction class when its name is
        ' non-empty. Otherwise it uses the class named by sINVOICE_BASECLASS.
        If Not oRefDocument.ExtractionClassName Is Nothing _
        AndAlso oRefDocument.ExtractionClassName.Length > 0 Then
            oClass = Me.m_oProject.ClassByName(oRefDocument.ExtractionClassName)
        Else
            oClass = Me.m_oProject.ClassByName(sINVOICE_BASECLASS)
        End If

        EditResult = m_oEditDlg.StartEditDocument(Me.m_oProject, _
                                    True, _
                                    oXDoc, _
                                    False, _
                                    Me, _
                                    "Testing", EditMode, Nothing, Galtarix.ProjectExtension.eDocumentSource.eReferenceSet, _
                                            bCanGoPrev, _
                                            bCanGoNext, False, oClass, False)

        GC.Collect()


    End Sub

#End Region 'CtlReferenceSet1 events

#End Region 'ReferenceSet Control

#Region " Page recognition "

    Private Sub m_oPageRecognizing_OnEndPageProcessing(ByVal Index As Integer, ByVal Count As Integer, ByRef bCancel As Boolean)

    End Sub

    Private Sub m_oPageRecognizing_OnReportPercentage(ByVal Percentage As Integer, ByRef bCancel As Boolean)


    End Sub

    Private Sub m_oPageRecognizing_OnReportRecognizedRect(ByVal RecognizerPassNumber As Integer, ByVal Left As Integer, ByVal Top As Integer, ByVal Right As Integer, ByVal Bottom As Integer, ByRef bCancel As Boolean)

    End Sub

    Private Sub m_oPageRecognizing_OnRotate(ByVal Index As Integer, ByVal Rotation As Galtarix.Memphis.Forms.MpsRotationType, ByRef bRotated As Boolean, ByRef bCancel As Boolean)


    End Sub

    Private Sub m_oPageRecognizing_OnStartPageProcessing(ByVal Index As Integer, ByVal Count As Integer, ByRef bCancel As Boolean)


    End Sub


    Private Sub m_oPageRecognizing_OnGetRecogProfileByID(ByVal ID As Integer, ByRef ppProfile As Galtarix.Memphis.Forms.IMpsRecogProfile)
        ' ppProfile is set to Nothing first, so every early exit reports no profile: no project,
        ' no profile collection, or no profile with this ID.
        ppProfile = Nothing

        If Not m_oProject Is Nothing Then
            If m_oProject.RecogProfiles Is Nothing Then Exit Sub

            If Not m_oProject.RecogProfiles.ItemExistsById(ID) Then Exit Sub

            ppProfile = m_oProject.RecogProfiles.ItemByID(ID)
        End If
    End Sub

#End Region 'Page recognizing

#Region "Document Folder"

    ' The document folder

#End Region

#Region " Viewer control "


#End Region 'Viewer control

#Region " Locate dialog "

    '********************************************************
    ' m_IViewerControl_NextDocPressed
    '********************************************************
    Private Sub m_IViewerControl_NextDocPressed() Handles m_IViewerControl.NextDocPressed
        ' After moving, the locator dialog gets the new current node, so it works on the document
        ' now shown.
        If Not m_IDocFolder Is Nothing Then
            m_IDocFolder.GotoNextDoc()
            m_ILocatorDlg.SetDocNode(m_IDocFolder.GetCurrentDocNode)
        End If
    End Sub

    '********************************************************
    ' m_IViewerControl_PrevDocPressed
    '********************************************************
    Private Sub m_IViewerControl_PrevDocPressed() Handles m_IViewerControl.PrevDocPressed
        If Not m_IDocFolder Is Nothing Then _
            m_IDocFolder.GotoPrevDoc()
    End Sub

#End Region 'Locate dialog

#Region " IApplication interface "

    Public ReadOnly Property MsgBoxTitle() As String Implements Galtarix.ProjectExtension.IApplication.MsgBoxTitle
        Get
            ' The title comes from the m_IOEM object, the same one the read-only messages use.
            Return m_IOEM.MsgBoxTitle
        End Get
    End Property

    Public ReadOnly Property PrivateFolder() As String Implements Galtarix.ProjectExtension.IApplication.PrivateFolder
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property RegRoot() As String Implements Galtarix.ProjectExtension.IApplication.RegRoot
        Get
            ' This is the same key that the reference-folder handler reads and writes.
            Return "SOFTWARE\Galtarix\Transformation\4.0\KBAdmin"
        End Get
    End Property

#End Region

End Class 'frmMain
