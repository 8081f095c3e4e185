' Shows a modal progress dialog while it trains extraction for every class of a project, then
' re-raises any training error to the caller. TrainAll stores the project and the action and opens
' the dialog. The dialog's load starts a timer, and the timer's tick runs the work once: each
' class's training folder and its direct subfolders are scanned for .xdc documents, and those
' documents are fed one by one between StartBatchTraining and StopBatchTraining.
' Application.DoEvents keeps the dialog responsive so Cancel can set a flag that is checked
' between steps. Errors caught during the tick are kept in fields and raised by TrainAll after
' ShowDialog returns.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Locator
Imports Galtarix.Locator.modExtrTrainSet
Imports Galtarix.ProjectExtension.modInvoiceTraining
Friend Class dlgProgress
#Region "Private Variables"

    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.KBAdmin.dlgProgress_lng", GetType(dlgProgress).Module.Assembly)
    Private m_bCancel As Boolean
    Private WithEvents m_oProject As CscProject

    Private m_bInUse As Boolean

    Private m_ErrNumber As Integer
    Private m_ErrSource As String
    Private m_ErrDescription As String
    Private m_ErrHelpFile As String
    Private m_ErrHelpContext As Object
#End Region

    Public Enum eAction
        ActionTrainAll = 1
        ActionExtractFolder
        ActionOCRFolder
        ActionOCRFolderOverwrite
    End Enum

    Private m_Action As eAction

#Region "Public Methods"
    Public Sub TrainAll(ByRef Proj As CscProject, ByRef Caption As String, ByRef StateMsg As String, ByRef pfrmParent As System.Windows.Forms.Form)
        ' m_bInUse is true only while a timer tick is doing the work, so this rejects a call made
        ' while a run is in progress.
        If (m_bInUse) Then Throw New System.Exception(m_oResMgr.GetString("Progress dialog already active."))
        With Me
            .Text = Caption
            .lblStateMsg.Text = StateMsg

            m_oProject = Proj
            m_bCancel = False
            m_Action = eAction.ActionTrainAll
            UltraProgressBar1.Maximum = 100
            UltraProgressBar1.Value = 0
            .ShowDialog(pfrmParent)
            ' ShowDialog has returned here, so an error recorded by the timer tick surfaces in the
            ' caller of TrainAll rather than inside the event handler.
            If (m_ErrNumber <> 0) Then Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
        End With
    End Sub
#End Region

#Region "Private Methods"
    Private Sub dlgProgress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starting the work from a timer lets the dialog appear first, because ShowDialog blocks
        ' until Close is called.
        Timer1.Enabled = True
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        ' Only sets the flag, which the work checks after each DoEvents, so cancelling takes
        ' effect between documents.
        m_bCancel = True
    End Sub

    Private Sub InternalTrainAll()

        Me.lblStateMsg.Text = Me.m_oResMgr.GetString("Train extraction for base class")
        InternalTrainExtraction()
    End Sub


    Private Sub InternalTrainExtraction()
        Dim i As Integer
        Dim lClassCount As Integer
        Dim oExtrClass As CscClass

        lClassCount = m_oProject.ClassCount

        For i = 0 To lClassCount - 1
            oExtrClass = m_oProject.ClassByIndex(i)
            InternalTrainExtractionClass(oExtrClass)
        Next

    End Sub

    Private Sub InternalTrainExtractionClass(ByVal oExtrClass As CscClass)
        Dim strFileName As String
        Dim colFolderFiles As List(Of FileInfo)
        Dim oFileInfo As FileInfo
        Dim oXDoc As CscXDocument
        Dim lDocCount As Long
        Dim lDocIndex As Long

        Dim oSrcDir As DirectoryInfo
        Dim oSrcSubDir As DirectoryInfo
        Dim oSrcSubDirs As DirectoryInfo()
        Dim strTrainingPath As String

        colFolderFiles = New List(Of FileInfo)
        strTrainingPath = GetExtractionTrainingPath(m_oProject, oExtrClass, "")
        oSrcDir = New DirectoryInfo(strTrainingPath)
        ' A class with no training folder is skipped without error.
        If Not oSrcDir.Exists Then Exit Sub

        ' Check whether the base folder is excluded from training.
        If (Not IsTrainFolderExcluded(m_oProject, oExtrClass, "")) Then
            colFolderFiles.AddRange(oSrcDir.GetFiles("*.xdc"))
        End If
        oSrcSubDirs = oSrcDir.GetDirectories()
        ' Now check every subfolder.
        For Each oSrcSubDir In oSrcSubDirs
            ' Only one level of subfolders is searched, and each one is judged by its full path
            ' rather than by project and class.
            If (Not IsTrainFolderExcluded(oSrcSubDir.FullName)) Then
                colFolderFiles.AddRange(oSrcSubDir.GetFiles("*.xdc"))
            End If
        Next

        lDocCount = colFolderFiles.Count

        Me.UltraProgressBar1.Minimum = 0
        Me.UltraProgressBar1.Maximum = CInt(lDocCount)
        ' lDocIndex has not been assigned yet, so with 12 documents the bar starts empty and the
        ' label shows "0 / 12".
        Me.UltraProgressBar1.Value = CInt(lDocIndex)
        Me.lblCount.Text = lDocIndex.ToString & " / " & lDocCount.ToString
        Application.DoEvents()
        ' Cancelling here returns before StartBatchTraining, so no batch is opened for this class.
        If (Me.m_bCancel) Then Exit Sub

        ' Start Batch Training in XTract
        StartBatchTraining(oExtrClass)

        Application.DoEvents()
        If (Me.m_bCancel) Then Exit Sub

        For lDocIndex = 0 To lDocCount - 1
            oFileInfo = colFolderFiles.Item(CInt(lDocIndex))
            strFileName = oFileInfo.FullName
            oXDoc = New CscXDocumentClass
            oXDoc.Load(strFileName)

            TrainBatchDocument(oXDoc, oExtrClass)

            ' Images are released after every document so memory does not build up across a large
            ' training set.
            oXDoc.CDoc.UnloadImages()
            oXDoc = Nothing

            Me.UltraProgressBar1.Value = CInt(lDocIndex + 1)
            Me.lblCount.Text = lDocIndex + 1 & " / " & lDocCount

            Application.DoEvents()
            If Me.m_bCancel Then Exit Sub
        Next

        StopBatchTraining(oExtrClass)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        ' Guards against running the work twice if a tick arrives again.
        If m_bInUse Then Exit Sub

        m_bInUse = True
        Application.DoEvents()

        m_ErrNumber = 0

        Try
            Select Case m_Action
                Case eAction.ActionTrainAll
                    InternalTrainAll()
                Case Else
                    'we don't care for other action currently
            End Select

            ' Closing ends ShowDialog, which hands control back to TrainAll.
            Me.Close()
            m_bInUse = False
        Catch ex As Exception
            Me.Close()
            m_bInUse = False
            ' An error that follows a cancel is discarded, so TrainAll returns normally. Otherwise
            ' the details of the caught exception are copied from the Err object.
            If Not (m_bCancel) Then
                m_ErrNumber = Err.Number
                m_ErrSource = Err.Source
                m_ErrDescription = Err.Description
                m_ErrHelpFile = Err.HelpFile
                m_ErrHelpContext = Err.HelpContext
            End If
        End Try
    End Sub
#End Region
End Class
