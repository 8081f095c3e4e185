' Hooks that let the knowledge-base training tools drive the main form. ExtractDocument passes a
' document through ReadDocument with the project's default recognition profile, classifies it, and
' runs extraction for its first final class, returning that class name through the ByRef argument.
' ShowLocatorDialog opens a table locator dialog on the document shown in CtlDocEditor1 and
' switches the editor into locator-edit mode. The FormClosed handler undoes that setup: it
' releases the dialog, resets the display mode, refreshes the table labels and flags the project
' as modified. m_ILocatorDlg is shared by the opener and the close handler.
Option Strict Off
Option Explicit On 
Imports Galtarix.Shared

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
	Implements Galtarix.ProjectExtension.ITrainingDialog
	Implements Galtarix.ProjectExtension.IApplication

#Region "old Code"

	' === enumerationen ========================================

	Private Enum eMainDisplayMode
		ModeStatistic = 0
		ModeDocTraining = 1
		ModeTrainingSet = 2
		ModeReferenceSet = 3
		ModeTemplates = 4
        ModeKnowledgeBase = 5
    End Enum

	Private Enum eControlName
		CtrlNothing = 0
		CtrlStatToday = 1
		CtrlStatAccuracyByBatch = 2
		CtrlStatDocumentVolume = 3
		CtrlStatDocsByBatchAndSupplier = 4
		CtrlStatAccuracyBySupplier = 5
		CtrlStatRecTiming = 6
        CtrlDocCorrection = 7
        CtrlTemplates = 8
        CtrlTrainingFolder = 9
        CtrlKnowledgeBase = 10
        CtrlReferenceSet = 11
    End Enum

	Private Enum eReportName
		ReportToday = 0
		ReportAccuracyByBatch = 1
		ReportDocumentVolume = 2
		ReportDocsByBatchAndSupplier = 3
		ReportAccuracyBySupplier = 4
        ReportRecTiming = 5
    End Enum

	Private Enum eGroupName
		GroupNewSamples = 0
		GroupReferenceSet = 1
        GroupKnowledgeBase = 2
    End Enum
#End Region

#Region "Project Import"
    ''' <summary>
    ''' Each of the three stages shows its exception through dlgErrorMessage and returns at once. A
    ''' failure in reading or classifying leaves sExtractionClassName as the caller passed it.
    ''' </summary>
    Public Sub ExtractDocument(ByVal XDoc As Galtarix.Cascade.Project.CscXDocument, ByVal oProject As Galtarix.Cascade.Project.CscProject, ByRef sExtractionClassName As String) Implements Galtarix.ProjectExtension.ITrainingDialog.ExtractDocument
        Dim lClassId As Integer
        Dim IClsRes As Galtarix.Cascade.Project.CscResult
        Dim iclassdef As Galtarix.Cascade.Project.CscClass
        Try
            ReadDocument(oProject.RecogProfiles.ItemByID(oProject.RecogProfiles.DefaultProfileIdPr), XDoc, False)
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex)
            Return
        End Try

        Try
            oProject.ClassifyXDoc(XDoc)
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex)
            Return
        End Try
        IClsRes = XDoc.ClassificationResult

        ' Without a classification result the document's fields are cleared, so no earlier
        ' extraction values remain on it.
        If IClsRes Is Nothing Then
            XDoc.Fields.Clear()
            Exit Sub
        End If

        If IClsRes.FinalClassCount = 0 Then
            XDoc.Fields.Clear()
            Exit Sub
        End If

        ' Only the first final class, at index 0, is used, even when several are present.
        lClassId = IClsRes.FinalClassId(0)


        iclassdef = oProject.ClassByID(lClassId)
        sExtractionClassName = iclassdef.Name
        ' For the invoice base class the caller receives an empty name, but Extract below still
        ' runs on the document.
        If sExtractionClassName = sINVOICE_BASECLASS Then
            sExtractionClassName = "" ' no extraction for base class
        End If

        Try
            Call iclassdef.Extract(XDoc)
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex)
            Return
        End Try

    End Sub

#End Region

#Region "open Locator for Training"
    ''' <summary>
    ''' Leaves m_ILocatorDlg as Nothing and does nothing else when the editor holds no document.
    ''' </summary>
    Public Sub ShowLocatorDialog(ByVal TableModelName As String, ByVal FieldDefName As String, ByVal LocatorName As String) Implements Galtarix.ProjectExtension.ITrainingDialog.ShowLocatorDialog
        Dim iClassId As Integer
        Dim iLocId As Integer


        m_ILocatorDlg = Nothing
        If CtlDocEditor1.XDocument Is Nothing Then
            Exit Sub
        End If
        m_ILocatorDlg = New Galtarix.Locator.Table.dlgLocTable

        Dim imethodRegistry As Galtarix.Cascade.Project.CscExtractionMethodRegistry
        Dim sTypeKey As String
        Dim iextrMethod As Galtarix.Cascade.Project.ICscExtractionMethod
        Dim iLocDef As Galtarix.Cascade.Project.CscLocatorDef = New Galtarix.Cascade.Project.CscLocatorDefClass
        Dim iTableModel As Galtarix.Cascade.Project.CscTableModel

        Dim ifieldDef As Galtarix.Cascade.XDoc.CscXDocField

        sTypeKey = "Tables"
        imethodRegistry = New Galtarix.Cascade.Project.CscExtractionMethodRegistry
        iextrMethod = imethodRegistry.CreateExtractionMethod(sTypeKey)
        iLocDef.AssignLocatorMethod(iextrMethod)


        iTableModel = m_oProject.TableModels.ItemByName(TableModelName)


        ifieldDef = CtlDocEditor1.XDocument.Fields.ItemByName(FieldDefName)
        ' The line-item template is initialised on first use, before it is handed to the dialog.
        If ifieldDef.Table.LineItemTemplate.Initialized = False Then
            ifieldDef.InitLineItemTemplate()
        End If
        ' The dialog is made an owned form here, and m_ILocatorDlg_FormClosed removes that
        ' ownership again.
        Me.AddOwnedForm(m_ILocatorDlg)
        ' The locator given to the dialog is the one named LocatorName in m_oExtrTrainClass.
        iLocDef = m_oExtrTrainClass.Locators.ItemByName(LocatorName)

        ' The editor stays in LocatorEdit mode until the dialog closes and the handler below
        ' restores Default.
        SetDisplayMode(Galtarix.Shared.eDisplayMode.LocatorEdit)
        m_ILocatorDlg.StartTraining(iTableModel, m_oExtrTrainClass, CtlDocEditor1.XDocument, m_oProject, ifieldDef.Table.LineItemTemplate, iLocDef, iClassId, iLocId, Me, CtlDocEditor1)

    End Sub

    ''' <summary>
    ''' Runs on every close, whatever the dialog's result, so the project is marked modified even
    ''' when nothing was changed.
    ''' </summary>
    Private Sub m_ILocatorDlg_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_ILocatorDlg.FormClosed
        Me.RemoveOwnedForm(m_ILocatorDlg)
        m_ILocatorDlg.Dispose()

        m_ILocatorDlg = Nothing
        GC.Collect()
        Me.SetDisplayMode(Galtarix.Shared.eDisplayMode.Default)

        ' Table labels are redrawn so the editor shows what the locator training produced.
        CtlDocEditor1.RefreshTableLabels()
        Me.ProjectModified(True)
    End Sub
#End Region

    ''' <summary>
    ''' Forwards the mode to the document editor, which is the only control this method changes.
    ''' </summary>
    Public Sub SetDisplayMode(ByVal eDisplayMode As Galtarix.Shared.eDisplayMode) Implements Galtarix.ProjectExtension.IApplication.SetDisplayMode
        CtlDocEditor1.DisplayMode = eDisplayMode
    End Sub

End Class
