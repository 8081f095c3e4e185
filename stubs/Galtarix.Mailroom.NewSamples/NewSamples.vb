' Stand-in for the new-samples (online learning) database library (Galtarix.Mailroom.NewSamples):
' the sample rows, their filter options and the filter dialog. Not the maker's library.
'
' The library's database is an Access file, which cannot be had here; the stand-in keeps the same
' rows in a plain XML file at the path opened (KBAdmin opens MyNewSamplesDB.mdb in the project's
' online-learning folder), one row per sample document lying in the database's folder:
'   <NewSamples>
'     <TrainDoc XDCFilename="s1.xdc" InsertDate="2024-05-02T09:30:00" BatchName="Batch 17"
'               BatchClassName="Invoices" GroupValue="ACME" NTStation="SCAN01" NTUsername="alice"
'               PageCount="2" TrainClassification="true" TrainExtraction="true"
'               TrainComment="total was wrong" Completed="false"/>
'   </NewSamples>
' XDCFilename (the document's file name) names the row; every other attribute may be left out
' (false, 0, empty, no date). Each query reads the file anew, each change writes it back.
' The filter's choices lie beside the database in NewSamplesFilter.xml:
'   <FilterOptions><FilterOption Type="focIsTrained" Active="true" Value1="false"/></FilterOptions>
Imports System.IO
Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' The database of new samples; DBFilename is that of the open database, empty while closed.
''' </summary>
Public Class NewSamplesDatabase
    Private m_sDBFilename As String = ""

    Public Property MsgBoxTitle() As String = ""

    Public ReadOnly Property DBFilename() As String
        Get
            Return m_sDBFilename
        End Get
    End Property

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return m_sDBFilename <> ""
        End Get
    End Property

    ''' <summary>
    ''' Opens the database file; one that is not a database of new samples is refused.
    ''' </summary>
    Public Sub Open(ByVal sFilename As String)
        Close()
        ReadRows(sFilename)
        m_sDBFilename = sFilename
    End Sub

    Public Sub Close()
        m_sDBFilename = ""
    End Sub

    ''' <summary>
    ''' The samples that pass every active filter, in the order of the file.
    ''' </summary>
    Public Function GetTrainDocs(ByVal oActiveFilters As List(Of FilterOption)) As List(Of TrainDoc)
        Dim oDocs As New List(Of TrainDoc)
        For Each oRow As XElement In Rows().Elements("TrainDoc")
            Dim oDoc As New TrainDoc(Me)
            oDoc.Fill(oRow)
            If oActiveFilters.All(Function(f) f.Passes(oDoc)) Then oDocs.Add(oDoc)
        Next
        Return oDocs
    End Function

    Friend Function Rows() As XElement
        If Not IsOpen Then Throw New InvalidOperationException("The new-samples database is not open.")
        Return ReadRows(m_sDBFilename)
    End Function

    Friend Function Row(ByVal oRows As XElement, ByVal sXDCFilename As String) As XElement
        Return oRows.Elements("TrainDoc").FirstOrDefault(Function(r) String.Equals(r.@XDCFilename, sXDCFilename, StringComparison.OrdinalIgnoreCase))
    End Function

    Friend Sub WriteRows(ByVal oRows As XElement)
        Using oStream As New FileStream(m_sDBFilename, FileMode.Create)
            oRows.Save(oStream)
        End Using
    End Sub

    Private Shared Function ReadRows(ByVal sFilename As String) As XElement
        Dim oRoot As XElement
        Using oStream As New FileStream(sFilename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            oRoot = XElement.Load(oStream)
        End Using
        If oRoot.Name <> "NewSamples" Then Throw New InvalidDataException(sFilename & " is not a database of new samples.")
        Return oRoot
    End Function
End Class

''' <summary>
''' One sample document of the database.
''' </summary>
Public Class TrainDoc
    Private ReadOnly m_oDatabase As NewSamplesDatabase

    Public Sub New(ByVal oDatabase As NewSamplesDatabase)
        m_oDatabase = oDatabase
    End Sub

    Public Property XDCFilename() As String = ""
    Public Property InsertDate() As Date
    Public Property BatchName() As String = ""
    Public Property BatchClassName() As String = ""
    Public Property GroupValue() As String = ""
    Public Property NTStation() As String = ""
    Public Property NTUsername() As String = ""
    Public Property PageCount() As Integer
    Public Property TrainClassification() As Boolean
    Public Property TrainExtraction() As Boolean
    Public Property TrainComment() As String = ""
    Public Property Completed() As Boolean

    Friend Sub Fill(ByVal oRow As XElement)
        XDCFilename = oRow.@XDCFilename
        InsertDate = If(oRow.@InsertDate Is Nothing, Nothing, XmlConvert.ToDateTime(oRow.@InsertDate, XmlDateTimeSerializationMode.RoundtripKind))
        BatchName = oRow.@BatchName & ""
        BatchClassName = oRow.@BatchClassName & ""
        GroupValue = oRow.@GroupValue & ""
        NTStation = oRow.@NTStation & ""
        NTUsername = oRow.@NTUsername & ""
        PageCount = CInt(Val(oRow.@PageCount))
        TrainClassification = Flag(oRow.@TrainClassification)
        TrainExtraction = Flag(oRow.@TrainExtraction)
        TrainComment = oRow.@TrainComment & ""
        Completed = Flag(oRow.@Completed)
    End Sub

    Friend Shared Function Flag(ByVal sValue As String) As Boolean
        Return String.Equals(sValue, "true", StringComparison.OrdinalIgnoreCase) OrElse sValue = "1"
    End Function

    ''' <summary>
    ''' Reads the row of the sample with this file name; False when there is none.
    ''' </summary>
    Public Function GetByFilename(ByVal sXDCFilename As String) As Boolean
        Dim oRow As XElement = m_oDatabase.Row(m_oDatabase.Rows(), sXDCFilename)
        If oRow Is Nothing Then Return False
        Fill(oRow)
        Return True
    End Function

    Public Sub UpdateCompleted(ByVal bCompleted As Boolean)
        Dim oRows As XElement = m_oDatabase.Rows()
        Dim oRow As XElement = m_oDatabase.Row(oRows, XDCFilename)
        Completed = bCompleted
        If oRow Is Nothing Then Exit Sub
        oRow.SetAttributeValue("Completed", bCompleted)
        m_oDatabase.WriteRows(oRows)
    End Sub

    ''' <summary>
    ''' Removes the sample's row; its files are the caller's.
    ''' </summary>
    Public Sub Delete()
        Dim oRows As XElement = m_oDatabase.Rows()
        Dim oRow As XElement = m_oDatabase.Row(oRows, XDCFilename)
        If oRow Is Nothing Then Exit Sub
        oRow.Remove()
        m_oDatabase.WriteRows(oRows)
    End Sub
End Class

Public Class FilterOption
    Public Enum FilterOptionType
        focIsTrained
    End Enum

    Public Sub New(ByVal eType As FilterOptionType)
        Type = eType
    End Sub

    Public ReadOnly Property Type() As FilterOptionType
    Public Property Active() As Boolean
    Public Property Value1() As Object

    Friend Function Passes(ByVal oDoc As TrainDoc) As Boolean
        Select Case Type
            Case FilterOptionType.focIsTrained
                Return oDoc.Completed = CBool(Value1)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' What the option lets through, in words.
    ''' </summary>
    Friend Function Describe() As String
        Select Case Type
            Case FilterOptionType.focIsTrained
                Return If(CBool(Value1), "trained", "not trained")
        End Select
        Return ""
    End Function
End Class

''' <summary>
''' The filter options of one new-samples folder: one option per type, as last saved there.
''' </summary>
Public Class TrainDocFilterOptions
    Private ReadOnly m_sFolder As String
    Private ReadOnly m_Options As New List(Of FilterOption)

    Public Sub New(ByVal sFolder As String)
        m_sFolder = sFolder
        For Each eType As FilterOption.FilterOptionType In [Enum].GetValues(GetType(FilterOption.FilterOptionType))
            m_Options.Add(New FilterOption(eType) With {.Value1 = False})
        Next
        If Not File.Exists(Filename) Then Exit Sub
        For Each oSaved As XElement In XElement.Load(Filename).Elements("FilterOption")
            Dim oOption As FilterOption = m_Options.Find(Function(o) o.Type.ToString() = oSaved.@Type)
            If oOption Is Nothing Then Continue For
            oOption.Active = TrainDoc.Flag(oSaved.@Active)
            oOption.Value1 = TrainDoc.Flag(oSaved.@Value1)
        Next
    End Sub

    Private ReadOnly Property Filename() As String
        Get
            Return Path.Combine(m_sFolder, "NewSamplesFilter.xml")
        End Get
    End Property

    Public Function GetByType(ByVal eType As FilterOption.FilterOptionType) As FilterOption
        Return m_Options.Find(Function(o) o.Type = eType)
    End Function

    Public Function GetAllActive() As List(Of FilterOption)
        Return m_Options.FindAll(Function(o) o.Active)
    End Function

    ''' <summary>
    ''' The active options in words; empty when none is active.
    ''' </summary>
    Public Function GetFilterString() As String
        Return String.Join(", ", From o In GetAllActive() Select o.Describe())
    End Function

    Public Sub SaveToDataSet()
        Dim oRoot = <FilterOptions><%= From o In m_Options Select <FilterOption Type=<%= o.Type.ToString() %> Active=<%= o.Active %> Value1=<%= CBool(o.Value1) %>/> %></FilterOptions>
        oRoot.Save(Filename)
    End Sub
End Class

''' <summary>
''' Lets the user choose the filter options: Apply shows the samples they let through while the
''' dialog stays, OK takes them, Cancel leaves them as last applied.
''' </summary>
Public Class dlgFilterOptions
    Inherits Form

    Public Event OnApplyFilterOptions()

    Public Property HelpContextID() As Integer

    Private ReadOnly m_chkIsTrained As New CheckBox With {.Text = "&Trained state:", .AutoSize = True}
    Private ReadOnly m_cmbIsTrained As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 140}
    Private ReadOnly m_btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Private ReadOnly m_btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
    Private WithEvents m_btnApply As New Button With {.Text = "&Apply"}
    Private m_oOptions As TrainDocFilterOptions

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False
        MaximizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New System.Drawing.Size(340, 90)
        m_cmbIsTrained.Items.AddRange({"not trained", "trained"})
        Dim oRow As New FlowLayoutPanel With {.AutoSize = True, .Dock = DockStyle.Top, .Padding = New Padding(8)}
        oRow.Controls.AddRange({m_chkIsTrained, m_cmbIsTrained})
        Dim oButtons As New FlowLayoutPanel With {.AutoSize = True, .Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Padding = New Padding(8)}
        oButtons.Controls.AddRange({m_btnApply, m_btnCancel, m_btnOK})
        Controls.Add(oButtons)
        Controls.Add(oRow)
        AcceptButton = m_btnOK
        CancelButton = m_btnCancel
    End Sub

    ''' <summary>
    ''' Shows the options; True when the user took them with OK.
    ''' </summary>
    Public Function GetFilterOptions(ByVal oOptions As TrainDocFilterOptions, ByVal oDatabase As NewSamplesDatabase, ByVal sTitle As String, ByVal sPrivateFolder As String, ByVal sCaption As String) As Boolean
        m_oOptions = oOptions
        Text = sCaption
        Dim oIsTrained As FilterOption = oOptions.GetByType(FilterOption.FilterOptionType.focIsTrained)
        m_chkIsTrained.Checked = oIsTrained.Active
        m_cmbIsTrained.SelectedIndex = If(CBool(oIsTrained.Value1), 1, 0)
        If ShowDialog() <> DialogResult.OK Then Return False
        TakeOptions()
        Return True
    End Function

    Private Sub TakeOptions()
        Dim oIsTrained As FilterOption = m_oOptions.GetByType(FilterOption.FilterOptionType.focIsTrained)
        oIsTrained.Active = m_chkIsTrained.Checked
        oIsTrained.Value1 = (m_cmbIsTrained.SelectedIndex = 1)
    End Sub

    Private Sub m_btnApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_btnApply.Click
        TakeOptions()
        RaiseEvent OnApplyFilterOptions()
    End Sub
End Class
