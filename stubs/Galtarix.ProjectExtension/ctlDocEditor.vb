' Stand-in for the maker's document editor control (Galtarix.ProjectExtension.ctlDocEditor): a
' viewer of a document's pages and fields. Not the maker's library.
'
' The fields are listed by name and text beside the current page's image, which is shown to fit
' until zoomed; the words read on the page are outlined in grey. The display mode marks the listed
' fields that have a place on the page: TRAINING outlines them, UnderLine underlines them, BackColor
' shades them, NONE marks nothing. With field editing allowed the texts can be changed; a changed
' document raises XDocChanged before the editor lets it go, and is saved when the handler asks for
' it. A table field lists its size; a double click on it trains its table locator: the program,
' handed over as modMain.oIApplication, opens the locator dialog for the table model and locator
' that the class's field names.
Imports Galtarix.Locator

Public Class ctlDocEditor
    Inherits UserControl
    Implements IDocViewer

    Public Event DisplayModeChanged(ByVal NewDisplayMode As eDisplayMode) Implements IDocViewer.DisplayModeChanged
    Public Event PageNrChanged(ByVal PageNr As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean, ByVal AllowFirst As Boolean, ByVal AllowLast As Boolean) Implements IDocViewer.PageNrChanged
    Public Event XDocChanged(ByRef bSaveChanges As Boolean)

    Private Const ZOOM_STEP As Double = 1.25

    Private ReadOnly m_oFieldGrid As New DataGridView With {.Dock = DockStyle.Left, .Width = 200, .AllowUserToAddRows = False,
        .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Private ReadOnly m_oPagePanel As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.DarkGray}
    Private ReadOnly m_oPageBox As New PictureBox With {.SizeMode = PictureBoxSizeMode.StretchImage, .Location = New Point(2, 2)}
    Private m_oShownFields As CscXDocFields
    Private m_dZoom As Double = 1
    Private m_bBestFit As Boolean = True
    Private m_bFillingFields As Boolean
    Private m_bXDocChanged As Boolean

    Private m_eDisplayMode As eDisplayMode
    Private m_lCurrentPage As Integer
    Private m_oViewerObserver As Object
    Private m_bAllowFieldEditing As Boolean
    Private m_oProject As CscProject
    Private m_oClass As CscClass
    Private m_oTrainingDialog As ITrainingDialog
    Private m_bShowXDocFieldButton As Boolean
    Private m_bNonTrainableFieldsInactive As Boolean

    Public Property ContrastedHighlighting() As Boolean
    Public Property CurrentAlternativeIndex() As Integer = -1
    Public Property CurrentAlternativeSubFieldIndex() As Integer = -1
    Public Property CurrentFieldIndex() As Integer = -1
    Public Property CurrentLocatorIndex() As Integer
    Public Property FieldsVisible() As Boolean = True
    Public Property HighlightMode() As eHighlightMode
    Public Property LocatorHighlightMode() As eLocatorHighlightMode
    Public Property MsgBoxTitle() As String
    Public Property ReturnWords() As Boolean
    Public Property ShowAllAlternatives() As Boolean
    Public Property ViewerPanToField() As Boolean
    Public Property ViewerSelectField() As Boolean
    Public ReadOnly Property XDocument() As CscXDocument

    Public Sub New()
        m_oFieldGrid.Columns.Add("Name", "Field")
        m_oFieldGrid.Columns.Add("Text", "Value")
        m_oFieldGrid.Columns(0).ReadOnly = True
        m_oFieldGrid.Columns(1).ReadOnly = True
        m_oPagePanel.Controls.Add(m_oPageBox)
        Controls.Add(m_oPagePanel)
        Controls.Add(New Splitter With {.Dock = DockStyle.Left})
        Controls.Add(m_oFieldGrid)
        AddHandler m_oPageBox.Paint, AddressOf PageBox_Paint
        AddHandler m_oPagePanel.Resize, Sub() LayoutPage()
        AddHandler m_oFieldGrid.CellValueChanged, AddressOf FieldGrid_CellValueChanged
        AddHandler m_oFieldGrid.CellDoubleClick, AddressOf FieldGrid_CellDoubleClick
        AddHandler m_oFieldGrid.CellBeginEdit, Sub(s, e) e.Cancel = CType(m_oFieldGrid.Rows(e.RowIndex).Tag, CscXDocField).Table.Columns.Count > 0
    End Sub

    ''' <summary>
    ''' The width of the field list.
    ''' </summary>
    Public Property WidthFieldTree() As Short
        Get
            Return CShort(m_oFieldGrid.Width)
        End Get
        Set(ByVal value As Short)
            m_oFieldGrid.Width = value
        End Set
    End Property

    Public Property DisplayMode() As eDisplayMode Implements IDocViewer.DisplayMode
        Get
            Return m_eDisplayMode
        End Get
        Set(ByVal value As eDisplayMode)
            If value = m_eDisplayMode Then Return
            m_eDisplayMode = value
            m_oPageBox.Invalidate()
            RaiseEvent DisplayModeChanged(value)
        End Set
    End Property

    ''' <summary>
    ''' Sets the editor up for a project and the class whose fields it shows.
    ''' </summary>
    Public Sub InitializeDocEditor(ByVal oViewerObserver As Object, ByVal oProject As CscProject, ByVal oClass As CscClass, ByVal bShowXDocFieldButton As Boolean, ByVal bAllowFieldEditing As Boolean, ByVal oTrainingDialog As ITrainingDialog)
        m_oViewerObserver = oViewerObserver
        m_oProject = oProject
        m_oClass = oClass
        m_bShowXDocFieldButton = bShowXDocFieldButton
        m_oTrainingDialog = oTrainingDialog
        m_bNonTrainableFieldsInactive = False
        Clear()
        SetAllowFieldEditing(bAllowFieldEditing)
    End Sub

    Public Sub SetViewerObserver(ByVal oViewerObserver As Object, ByVal bEnable As Boolean)
        m_oViewerObserver = If(bEnable, oViewerObserver, Nothing)
    End Sub

    Public Sub ShowXDocFieldButton(ByVal bShow As Boolean)
        m_bShowXDocFieldButton = bShow
    End Sub

    Public Sub SetAllowFieldEditing(ByVal bAllow As Boolean)
        m_bAllowFieldEditing = bAllow
        m_oFieldGrid.Columns(1).ReadOnly = Not bAllow
    End Sub

    ''' <summary>
    ''' Fields that training cannot learn are then shown inactive.
    ''' </summary>
    Public Sub DeactivateNonTrainableFields()
        m_bNonTrainableFieldsInactive = True
    End Sub

    ''' <summary>
    ''' Shows the document's first page and its fields; Nothing shows no document.
    ''' </summary>
    Public Sub DisplayDocument(ByVal oXDoc As CscXDocument)
        If oXDoc IsNot XDocument Then LeaveDocument()
        _XDocument = oXDoc
        ShowFields(If(oXDoc Is Nothing, Nothing, oXDoc.Fields))
        ShowPage(0)
    End Sub

    ''' <summary>
    ''' Lists the given fields (results of the shown document) in place of the document's own.
    ''' </summary>
    Public Sub DisplayXDocFieldResults(ByVal oFields As XDocFields)
        ShowFields(oFields.XDocFields)
    End Sub

    Public Sub RefreshFields(ByVal eMode As eDisplayMode)
        DisplayMode = eMode
        ShowFields(m_oShownFields)
    End Sub

    Public Sub RefreshTableLabels()
        ShowFields(m_oShownFields)
    End Sub

    ''' <summary>
    ''' Shows no document.
    ''' </summary>
    Public Sub Clear()
        DisplayDocument(Nothing)
    End Sub

    Public Function GetCurrentPage() As Integer Implements IDocViewer.GetCurrentPage
        Return m_lCurrentPage
    End Function

    Public Function GetPageCount() As Integer Implements IDocViewer.GetPageCount
        Return If(XDocument Is Nothing, 0, XDocument.CDoc.Pages.Count)
    End Function

    Public Sub GotoPrevPage() Implements IDocViewer.GotoPrevPage
        If m_lCurrentPage > 0 Then ShowPage(m_lCurrentPage - 1)
    End Sub

    Public Sub GotoNextPage() Implements IDocViewer.GotoNextPage
        If m_lCurrentPage < GetPageCount() - 1 Then ShowPage(m_lCurrentPage + 1)
    End Sub

    Public Sub ZoomIn() Implements IDocViewer.ZoomIn
        m_bBestFit = False
        m_dZoom *= ZOOM_STEP
        LayoutPage()
    End Sub

    Public Sub ZoomOut() Implements IDocViewer.ZoomOut
        m_bBestFit = False
        m_dZoom /= ZOOM_STEP
        LayoutPage()
    End Sub

    Public Sub SetBestFit() Implements IDocViewer.SetBestFit
        m_bBestFit = True
        LayoutPage()
    End Sub

    ''' <summary>
    ''' A changed document is offered for saving before the editor lets it go.
    ''' </summary>
    Private Sub LeaveDocument()
        If m_bXDocChanged AndAlso XDocument IsNot Nothing Then
            Dim bSaveChanges As Boolean
            RaiseEvent XDocChanged(bSaveChanges)
            If bSaveChanges Then XDocument.Save()
        End If
        m_bXDocChanged = False
    End Sub

    Private Sub ShowPage(ByVal lPage As Integer)
        Dim lLast As Integer = GetPageCount() - 1
        m_lCurrentPage = lPage
        m_oPageBox.Image = Nothing
        m_oPageBox.Image = If(lPage <= lLast, XDocument.CDoc.Pages(lPage).GetImage(), Nothing)
        LayoutPage()
        RaiseEvent PageNrChanged(lPage, lPage > 0, lPage < lLast, lPage > 0, lPage < lLast)
    End Sub

    Private Sub LayoutPage()
        Dim oImage As Image = m_oPageBox.Image
        If oImage Is Nothing Then
            m_oPageBox.Size = Size.Empty
            Return
        End If
        If m_bBestFit Then m_dZoom = Math.Min((m_oPagePanel.ClientSize.Width - 4) / oImage.Width, (m_oPagePanel.ClientSize.Height - 4) / oImage.Height)
        m_dZoom = Math.Max(m_dZoom, 0.05)
        m_oPageBox.Size = New Size(CInt(oImage.Width * m_dZoom), CInt(oImage.Height * m_dZoom))
        m_oPageBox.Invalidate()
    End Sub

    Private Sub ShowFields(ByVal oFields As CscXDocFields)
        m_oShownFields = oFields
        m_bFillingFields = True
        m_oFieldGrid.Rows.Clear()
        For Each oField As CscXDocField In If(oFields, New CscXDocFields)
            Dim sText As String = If(oField.Table.Columns.Count = 0, oField.Text, String.Format("[table: {0} rows x {1} columns]", oField.Table.Rows.Count, oField.Table.Columns.Count))
            m_oFieldGrid.Rows(m_oFieldGrid.Rows.Add(oField.Name, sText)).Tag = oField
        Next
        m_bFillingFields = False
        m_oPageBox.Invalidate()
    End Sub

    Private Sub FieldGrid_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        If m_bFillingFields OrElse e.RowIndex < 0 Then Return
        CType(m_oFieldGrid.Rows(e.RowIndex).Tag, CscXDocField).Text = CStr(m_oFieldGrid.Rows(e.RowIndex).Cells(1).Value & "")
        m_bXDocChanged = True
        m_oPageBox.Invalidate()
    End Sub

    Private Sub FieldGrid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        If e.RowIndex < 0 Then Return
        Dim oField As CscXDocField = CType(m_oFieldGrid.Rows(e.RowIndex).Tag, CscXDocField)
        Dim oTraining As ITrainingDialog = TryCast(modMain.oIApplication, ITrainingDialog)
        If oField.Table.Columns.Count = 0 OrElse oTraining Is Nothing Then Return
        Dim oFieldDef As CscFieldDef = If(m_oClass Is Nothing, Nothing, m_oClass.Fields.ItemByName(oField.Name))
        oTraining.ShowLocatorDialog(If(oFieldDef Is Nothing, "", oFieldDef.TableModel), oField.Name, If(oFieldDef Is Nothing, "", oFieldDef.Locator))
    End Sub

    Private Sub PageBox_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        If XDocument IsNot Nothing Then
            For Each oWord As CscXDocWord In XDocument.Words.Where(Function(w) w.PageIndex = m_lCurrentPage)
                e.Graphics.DrawRectangle(Pens.Gray, CInt(oWord.Left * m_dZoom), CInt(oWord.Top * m_dZoom), CInt(oWord.Width * m_dZoom), CInt(oWord.Height * m_dZoom))
            Next
        End If
        If m_oShownFields Is Nothing OrElse m_eDisplayMode = eDisplayMode.NONE Then Return
        Using oPen As New Pen(Color.Red, 2), oBrush As New SolidBrush(Color.FromArgb(80, Color.Yellow))
            For Each oField As CscXDocField In m_oShownFields
                If oField.PageIndex <> m_lCurrentPage Then Continue For
                Dim oBox As New Rectangle(CInt(oField.Left * m_dZoom), CInt(oField.Top * m_dZoom), CInt(oField.Width * m_dZoom), CInt(oField.Height * m_dZoom))
                Select Case m_eDisplayMode
                    Case eDisplayMode.UnderLine : e.Graphics.DrawLine(oPen, oBox.Left, oBox.Bottom, oBox.Right, oBox.Bottom)
                    Case eDisplayMode.BackColor : e.Graphics.FillRectangle(oBrush, oBox)
                    Case Else : e.Graphics.DrawRectangle(oPen, oBox)
                End Select
            Next
        End Using
    End Sub
End Class
