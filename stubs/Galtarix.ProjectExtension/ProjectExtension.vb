' Stand-in for the maker's project-extension library (Galtarix.ProjectExtension): the interfaces an
' application offers it, project helpers and the knowledge-base dialogs, with the members the parts
' call. Not the maker's library.
Imports Galtarix.Cascade.InvoiceLoc

''' <summary>
''' What the hosting application offers the library's dialogs.
''' </summary>
Public Interface IApplication
    Property ProjectFilename() As String
    ReadOnly Property MsgBoxTitle() As String
    ReadOnly Property PrivateFolder() As String
    ReadOnly Property RegRoot() As String
    Sub OnDisplayLicense()
    Sub OnInsertLicense()
    Sub OnGenerateLicense()
    Sub SetDisplayMode(ByVal eDisplayMode As eDisplayMode)
End Interface

''' <summary>
''' What the hosting application does for the library's training views.
''' </summary>
Public Interface ITrainingDialog
    Sub ExtractDocument(ByVal XDoc As Galtarix.Cascade.Project.CscXDocument, ByVal oProject As CscProject, ByRef sExtractionClassName As String)
    Sub ShowLocatorDialog(ByVal TableModelName As String, ByVal FieldDefName As String, ByVal LocatorName As String)
End Interface

''' <summary>
''' A list of documents the main window steps through.
''' </summary>
Public Interface IDocFolder
    Event CurrentDocumentChanged(ByVal DocIndex As Integer, ByVal bPrevEnabled As Boolean, ByVal bNextEnabled As Boolean)
    Function GetCurrentDocNode() As CscDocNode
    Function GetCurrentDocIndex() As Integer
    Function GetDocCount() As Integer
    Function GetCurrentXDocFilename() As String
    Sub GotoNextDoc()
    Sub GotoPrevDoc()
End Interface

Public Enum eDocumentType
    DocTypeInvoice = 0
End Enum

''' <summary>
''' Where a document comes from; the values are those of the applications' own lists.
''' </summary>
Public Enum eDocumentSource
    DocSourceExtraction = 2
    eReferenceSet = 3
End Enum

''' <summary>
''' Where field values come from; the callers name the same source in two ways.
''' </summary>
Public Enum eFieldSource
    fsXDoc = 0
    FieldSourceXDoc = 0
End Enum

''' <summary>
''' A document's fields, with where they come from.
''' </summary>
Public Class XDocFields
    Public ReadOnly Property XDocFields() As CscXDocFields
    Public ReadOnly Property Source() As eFieldSource

    Public Sub New(ByVal oFields As CscXDocFields, ByVal eSource As eFieldSource)
        XDocFields = oFields
        Source = eSource
    End Sub
End Class

Public Module modMain
    Public oIApplication As IApplication

    Public Const ProjectFileFilter As String = "Project files (*.fpr)|*.fpr|All files (*.*)|*.*"

    Public Function IsProjectReadOnly(ByVal oProject As CscProject) As Boolean
        Return oProject.ReadOnly
    End Function
End Module

''' <summary>
''' Training of the extraction classes: a batch over a class's training documents replaces what the
''' class taught its knowledge bases (the engine's knowledge-base files) once it is stopped; a batch
''' left unstopped changes nothing.
''' </summary>
Public Module modInvoiceTraining
    Private ReadOnly m_oBatches As New Dictionary(Of CscClass, List(Of CscKnowledgeBase))

    ''' <summary>
    ''' True when the document holds every field of the class.
    ''' </summary>
    Public Function CheckFieldsOfClass(ByVal oXDoc As CscXDocument, ByVal oClass As CscClass) As Boolean
        Return oClass.Fields.All(Function(f) oXDoc.Fields.Exists(f.Name))
    End Function

    Public Sub StartBatchTraining(ByVal oClass As CscClass)
        Dim oKnowledgeBases As List(Of CscKnowledgeBase) = CscKnowledgeBase.OfClass(oClass, Galtarix.Locator.modExtrTrainSet.GetKnowledgeBaseFolder(oClass.Project))
        For Each oKnowledgeBase As CscKnowledgeBase In oKnowledgeBases
            oKnowledgeBase.Forget(oClass.Name)
        Next
        m_oBatches(oClass) = oKnowledgeBases
    End Sub

    Public Sub TrainBatchDocument(ByVal oXDoc As CscXDocument, ByVal oClass As CscClass)
        For Each oKnowledgeBase As CscKnowledgeBase In m_oBatches(oClass)
            oKnowledgeBase.Learn(oXDoc, oClass)
        Next
    End Sub

    Public Sub StopBatchTraining(ByVal oClass As CscClass)
        For Each oKnowledgeBase As CscKnowledgeBase In m_oBatches(oClass)
            oKnowledgeBase.Save()
        Next
        m_oBatches.Remove(oClass)
    End Sub
End Module

''' <summary>
''' Project helpers of the library: the project's lock state, its properties dialog and the
''' password questions that the project asks through its events.
''' </summary>
Public Class ProjectExt
    ''' <summary>
    ''' A closed lock for a project guarded by a write password, an open one otherwise.
    ''' </summary>
    Public Shared Function GetLockBitmap(ByVal oProject As CscProject) As Image
        Dim oBitmap As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(oBitmap), oPen As New Pen(Color.DimGray, 2)
            g.DrawArc(oPen, If(oProject.HasWritePassword, 4, 8), 1, 8, 10, 180, 180)
            g.FillRectangle(If(oProject.HasWritePassword, Brushes.Goldenrod, Brushes.Silver), 2, 7, 12, 8)
        End Using
        Return oBitmap
    End Function

    Public Shared Function GetLockString(ByVal oProject As CscProject) As String
        If Not oProject.HasWritePassword Then Return "The project has no write password."
        Return "The project is guarded by a write password" & If(oProject.WritePasswordEntered, ", which was entered.", ", which was not entered: it is read-only.")
    End Function

    ''' <summary>
    ''' Shows the project's properties; a writable project's online learning and passwords can be
    ''' changed there. bModified tells whether anything changed.
    ''' </summary>
    Public Shared Sub OnProjectProperties(ByVal oProject As CscProject, ByRef bModified As Boolean)
        Using dlg As New dlgProjectProperties(oProject)
            If dlg.ShowDialog() = DialogResult.OK Then bModified = dlg.Apply(oProject)
        End Using
    End Sub

    Public Shared Function GetReadPassword(ByRef bCancel As Boolean) As String
        Return dlgPassword.Ask("Read password of the project:", bCancel)
    End Function

    Public Shared Function GetWritePassword(ByRef bCancel As Boolean) As String
        Return dlgPassword.Ask("Write password of the project (Cancel opens it read-only):", bCancel)
    End Function

    ''' <summary>
    ''' The licence column of a knowledge base: what its licence information says (Galtarix.Locator).
    ''' </summary>
    Public Shared Function GetKBLicenseInfoString(ByVal oKBInfo As CscKnowledgeBaseInfo, ByVal oAmountExtr As CscGerAmountExtraction, ByVal oDateExtr As CscGerDatesExtraction, ByVal oOrderExtr As CscGerOrderExtraction) As String
        Return Galtarix.Locator.dlgKBLicenseInfo.GetLicenseInfoString(oKBInfo)
    End Function
End Class

Public Class dlgKBLicenseInfo
    Inherits Form
End Class
