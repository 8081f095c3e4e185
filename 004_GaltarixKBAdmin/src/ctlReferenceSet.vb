Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

''' <summary>
''' The reference-set view of the main window: the reference document chosen in the reference-set
''' explorer group in a document viewer, and below it the document's fields with their reference
''' values, the extraction results and how the two compare. The main window shows it in
''' reference-set mode and drives it as document viewer.
''' </summary>
Public Class ctlReferenceSet
    Inherits System.Windows.Forms.UserControl
    Implements IDocViewer

#Region "Variables"
    Private m_oProject As CscProject
    Private m_oClass As CscClass
    Private m_oReferenceSettings As clsReferenceSettings
    Private WithEvents m_oRefSetExBar As ctlReferenceSetExBarCtrl
    Private m_oTrainingDialog As ITrainingDialog
    Private m_oRefDocument As clsRefDocument

    Private WithEvents CtlDocEditor1 As New ctlDocEditor With {.Dock = DockStyle.Fill}
    Private ReadOnly lblHeader As New Infragistics.Win.Misc.UltraLabel With {.Dock = DockStyle.Top, .Height = 20}
    Private ReadOnly lvwFields As New ListView With {.Dock = DockStyle.Bottom, .Height = 160, .View = View.Details, .FullRowSelect = True}
    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.KBAdmin.ctlReferenceSet_lng", GetType(ctlReferenceSet).Module.Assembly)
#End Region

    Public Sub New()
        MyBase.New()
        For Each sColumn As String In {"ColField", "ColReference", "ColExtracted", "ColComparison"}
            lvwFields.Columns.Add(m_oResMgr.GetString(sColumn), 150)
        Next
        Controls.Add(CtlDocEditor1)
        Controls.Add(New Splitter With {.Dock = DockStyle.Bottom})
        Controls.Add(lvwFields)
        Controls.Add(lblHeader)
        modColorLabel.RefreshUltraLabel(lblHeader)
    End Sub

#Region "public"
    Public Event OnEditDocument(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByRef EditResult As dlgEditDocument.eEditResult, ByVal EditMode As dlgEditDocument.eEditMode)
    Public Event DisplayModeChanged(ByVal NewDisplayMode As eDisplayMode) Implements IDocViewer.DisplayModeChanged
    Public Event PageNrChanged(ByVal PageNr As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean, ByVal AllowFirst As Boolean, ByVal AllowLast As Boolean) Implements IDocViewer.PageNrChanged

    ''' <summary>
    ''' Sets the view up for a project and its class for extraction training; the reference
    ''' documents come from the given explorer-bar control as they are selected there.
    ''' </summary>
    Public Sub InitializeReferenceSet(ByVal oObserver As Object, ByVal oProject As CscProject, ByVal oClass As CscClass, _
                                      ByVal oReferenceSettings As clsReferenceSettings, ByVal oRefSetExBar As ctlReferenceSetExBarCtrl, _
                                      ByVal oTrainingDialog As ITrainingDialog)
        m_oProject = oProject
        m_oClass = oClass
        m_oReferenceSettings = oReferenceSettings
        m_oRefSetExBar = oRefSetExBar
        m_oTrainingDialog = oTrainingDialog
        CtlDocEditor1.InitializeDocEditor(oObserver, oProject, oClass, False, False, oTrainingDialog)
        Clear()
    End Sub

    ''' <summary>
    ''' Shows no reference document.
    ''' </summary>
    Public Sub Clear()
        m_oRefDocument = Nothing
        ShowDocument()
    End Sub

    Public ReadOnly Property XDocument() As Galtarix.Cascade.XDoc.CscXDocument
        Get
            Return If(m_oRefDocument Is Nothing, Nothing, m_oRefDocument.XDocument)
        End Get
    End Property

    ''' <summary>
    ''' After the current document was extracted: it counts as read when it has words, its fields
    ''' are its extraction fields, its icon in the list follows, and the results are shown.
    ''' </summary>
    Public Sub DisplayExtractionResults()
        If m_oRefDocument Is Nothing Then Return
        m_oRefDocument.HasOCR = m_oRefDocument.XDocument.Words.Count > 0
        m_oRefDocument.ExtractionFields = New XDocFields(m_oRefDocument.XDocument.Fields, eFieldSource.fsXDoc)
        m_oRefSetExBar.RefreshCurrentDocState()
        CtlDocEditor1.RefreshFields(CtlDocEditor1.DisplayMode)
        ListFields()
    End Sub

    ''' <summary>
    ''' Hands the current document to the main window's edit dialog. A saved document gives its
    ''' reference values anew; a deleted one leaves the folder, which is listed again.
    ''' </summary>
    Public Sub EditDocument(ByVal EditMode As dlgEditDocument.eEditMode)
        Dim eResult As dlgEditDocument.eEditResult = dlgEditDocument.eEditResult.CancelSingleDocument
        If m_oRefDocument Is Nothing Then Return
        RaiseEvent OnEditDocument(m_oRefDocument.XDocument, eResult, EditMode)
        If eResult = dlgEditDocument.eEditResult.DeleteDocument Then
            Clear()
            m_oRefSetExBar.Refresh()
            Return
        End If
        If eResult = dlgEditDocument.eEditResult.SaveDocument Then
            m_oRefDocument.ReloadXDoc()
            m_oRefSetExBar.RefreshCurrentDocState()
        End If
        ShowDocument()
    End Sub
#End Region

#Region "IDocViewer"
    Public Property DisplayMode() As eDisplayMode Implements IDocViewer.DisplayMode
        Get
            Return CtlDocEditor1.DisplayMode
        End Get
        Set(ByVal Value As eDisplayMode)
            CtlDocEditor1.DisplayMode = Value
        End Set
    End Property

    Public Function GetCurrentPage() As Integer Implements IDocViewer.GetCurrentPage
        Return CtlDocEditor1.GetCurrentPage()
    End Function

    Public Function GetPageCount() As Integer Implements IDocViewer.GetPageCount
        Return CtlDocEditor1.GetPageCount()
    End Function

    Public Sub GotoNextPage() Implements IDocViewer.GotoNextPage
        CtlDocEditor1.GotoNextPage()
    End Sub

    Public Sub GotoPrevPage() Implements IDocViewer.GotoPrevPage
        CtlDocEditor1.GotoPrevPage()
    End Sub

    Public Sub ZoomIn() Implements IDocViewer.ZoomIn
        CtlDocEditor1.ZoomIn()
    End Sub

    Public Sub ZoomOut() Implements IDocViewer.ZoomOut
        CtlDocEditor1.ZoomOut()
    End Sub

    Public Sub SetBestFit() Implements IDocViewer.SetBestFit
        CtlDocEditor1.SetBestFit()
    End Sub
#End Region

#Region "private"
    ''' <summary>
    ''' The document selected in the explorer bar is shown; the images of the one before are freed.
    ''' </summary>
    Private Sub m_oRefSetExBar_OnDisplayDocument(ByVal oRefDocument As clsRefDocument) Handles m_oRefSetExBar.OnDisplayDocument
        Dim oPrevious As clsRefDocument = m_oRefDocument
        m_oRefDocument = oRefDocument
        ShowDocument()
        If oPrevious IsNot Nothing AndAlso oPrevious IsNot m_oRefDocument Then oPrevious.UnloadImages()
    End Sub

    ''' <summary>
    ''' Shows the current document and its fields; one that cannot be read is reported and none is
    ''' shown.
    ''' </summary>
    Private Sub ShowDocument()
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument = Nothing
        Try
            oXDoc = XDocument
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
            m_oRefDocument = Nothing
        End Try
        lblHeader.Text = String.Format(m_oResMgr.GetString("LabelReferenceDocument"), If(oXDoc Is Nothing, "", IO.Path.GetFileName(oXDoc.FileName)))
        CtlDocEditor1.DisplayDocument(oXDoc)
        ListFields()
    End Sub

    ''' <summary>
    ''' One row for each field of the class and of the document: its reference value and, once the
    ''' document was extracted, the extraction result and how it compared with the reference value.
    ''' </summary>
    Private Sub ListFields()
        lvwFields.BeginUpdate()
        lvwFields.Items.Clear()
        If m_oRefDocument IsNot Nothing Then
            Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument = m_oRefDocument.XDocument
            Dim oNames As New List(Of String)(From f In If(m_oClass Is Nothing, New CscFieldDefs, m_oClass.Fields) Select f.Name)
            oNames.AddRange((From f In oXDoc.Fields Where Not oNames.Contains(f.Name) Select f.Name).ToList())
            For Each sName As String In oNames
                Dim oReference As clsRefDocument.clsFieldData = m_oRefDocument.GetFieldData(sName)
                Dim oField As Galtarix.Cascade.XDoc.CscXDocField = oXDoc.Fields.ItemByName(sName)
                Dim oItem As ListViewItem = lvwFields.Items.Add(sName)
                oItem.SubItems.Add(If(oReference Is Nothing, "", oReference.Value))
                oItem.SubItems.Add(If(m_oRefDocument.Extracted AndAlso oField IsNot Nothing, oField.Text, ""))
                oItem.SubItems.Add(If(m_oRefDocument.Extracted AndAlso oReference IsNot Nothing, m_oResMgr.GetString(oReference.FieldState.ToString()), ""))
                If m_oRefDocument.Extracted AndAlso oReference IsNot Nothing Then
                    Select Case oReference.FieldState
                        Case clsRefDocument.RefFieldState.RefFieldStateCorrect : oItem.ForeColor = Color.DarkGreen
                        Case clsRefDocument.RefFieldState.RefFieldStateIncorrect, clsRefDocument.RefFieldState.RefFieldStateEmpty : oItem.ForeColor = Color.Red
                    End Select
                End If
            Next
        End If
        lvwFields.EndUpdate()
    End Sub

    Private Sub CtlDocEditor1_DisplayModeChanged(ByVal NewDisplayMode As eDisplayMode) Handles CtlDocEditor1.DisplayModeChanged
        RaiseEvent DisplayModeChanged(NewDisplayMode)
    End Sub

    Private Sub CtlDocEditor1_PageNrChanged(ByVal PageNr As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean, ByVal AllowFirst As Boolean, ByVal AllowLast As Boolean) Handles CtlDocEditor1.PageNrChanged
        RaiseEvent PageNrChanged(PageNr, AllowPrev, AllowNext, AllowFirst, AllowLast)
    End Sub
#End Region

End Class
