' Wraps one reference XDoc file and loads it lazily on the first read of XDocument, XDocFields or
' HasOCR. On load, it stores each field's name and text as a clsFieldData reference value.
' ValidateDocument later compares the document's current field texts with those stored values
' under the reference settings. Each comparison sets a per-field state plus the overall valid and
' compared flags. ReloadXDoc discards the document and the stored values, then loads and stores
' them again.
Option Strict On
Option Explicit On

Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.ProjectExtension

Public Class clsRefDocument
	Private m_XDocFilename As String
    Private m_oXDoc As CscXDocument
    Private m_oXDocFields As XDocFields
    Private m_oExtractionFields As XDocFields
    Private m_bHasOCR As Boolean
    Private m_bHasReferenceData As Boolean
    Private m_bExtracted As Boolean
    Private m_bExtractionValid As Boolean
    ''' <summary>
    ''' Becomes True once any field of the loaded document has non-empty text during
    ''' ValidateDocument.
    ''' </summary>
    Private m_bExtractionFieldContainValues As Boolean = False
    Private m_bFieldsCompared As Boolean = False
    Private m_Fields As Collections.Generic.List(Of clsFieldData)
    Private m_ExtractionClassName As String = ""

    Public Sub New(ByVal XdocFilename As String)
		m_XDocFilename = XdocFilename
        m_Fields = New Collections.Generic.List(Of clsFieldData)
    End Sub

    Public Property ExtractionClassName() As String
        Get
            Return m_ExtractionClassName
        End Get
        Set(ByVal Value As String)
            m_ExtractionClassName = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading this loads the file if needed, so load errors surface on first access.
    ''' </summary>
    Public ReadOnly Property XDocument() As CscXDocument
		Get
			If m_oXDoc Is Nothing Then Call LoadXDoc()
			XDocument = m_oXDoc
		End Get
	End Property

    Public ReadOnly Property XDocFields() As XDocFields
		Get
			If m_oXDoc Is Nothing Then Call LoadXDoc()
			XDocFields = m_oXDocFields
		End Get
	End Property

    Public Property ExtractionFields() As XDocFields
        Get
            Return m_oExtractionFields
        End Get
        Set(ByVal Value As XDocFields)
            m_oExtractionFields = Value
        End Set
    End Property

    ''' <summary>
    ''' A value set before the first load is overwritten, because LoadXDoc recomputes m_bHasOCR from
    ''' the representations.
    ''' </summary>
    Public Property HasOCR() As Boolean
		Get
			If m_oXDoc Is Nothing Then Call LoadXDoc()
			HasOCR = m_bHasOCR
		End Get
		Set(ByVal Value As Boolean)
			m_bHasOCR = Value
		End Set
	End Property

    ''' <summary>
    ''' Stays False until something triggers a load, since only LoadXDoc sets it.
    ''' </summary>
    Public ReadOnly Property HasReferenceData() As Boolean
		Get
			HasReferenceData = m_bHasReferenceData
		End Get
	End Property

    Public ReadOnly Property Extracted() As Boolean
		Get
			Extracted = m_bExtracted
		End Get
	End Property

    Public ReadOnly Property ExtractionValid() As Boolean
		Get
			ExtractionValid = m_bExtractionValid
		End Get
	End Property

    Public ReadOnly Property ExtractionFieldContainValues() As Boolean
        Get
            ExtractionFieldContainValues = m_bExtractionFieldContainValues
        End Get
    End Property

    Public ReadOnly Property FieldsCompared() As Boolean
        Get
            Return m_bFieldsCompared
        End Get
    End Property

    ''' <summary>
    ''' Does nothing when the document was never loaded and does not load it itself. Without
    ''' reference data it only records whether any field has text.
    ''' </summary>
    Public Sub ValidateDocument(ByVal oReferenceSettings As clsReferenceSettings)
        If m_oXDoc Is Nothing Then Exit Sub

        m_bExtracted = True
        If m_bHasReferenceData = True Then
            Call ValidateFields(oReferenceSettings)
        Else
            Dim i As Integer
            For i = 0 To m_oXDoc.Fields.Count - 1
                If m_oXDoc.Fields.ItemByIndex(i).Text.Length > 0 Then
                    'U If at least one field contains a value, we treat the extraction field as if they contain a value.
                    m_bExtractionFieldContainValues = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clearing m_Fields first keeps SaveReferenceData from appending duplicates; GetFieldData
    ''' returns the first name match, so stale entries would hide the new values.
    ''' </summary>
    Public Sub ReloadXDoc()
        m_oXDoc = Nothing
        m_Fields.Clear()
        LoadXDoc()
    End Sub

    Public Sub UnloadImages()
        If m_oXDoc IsNot Nothing Then
            m_oXDoc.CDoc.UnloadImages()
        End If
    End Sub

    ''' <summary>
    ''' Only fields present in both the document and the snapshot get a state. With reference "100",
    ''' text "100" gives Correct, "10" gives Incorrect, and "" gives Empty. Both mismatches clear
    ''' m_bExtractionValid. Fields without a setting or with UseForCompare off become NoCompare and
    ''' leave the flags alone.
    ''' </summary>
    Private Sub ValidateFields(ByVal oReferenceSettings As clsReferenceSettings)
        Dim i As Integer
        Dim oFld As CscXDocField
        Dim sFldName As String
		Dim oFieldData As clsFieldData
        Dim oRefFieldSetting As clsReferenceSettings.clsRefFieldItem

        m_bExtractionValid = True

        For i = 0 To m_oXDoc.Fields.Count - 1
            oFld = m_oXDoc.Fields.ItemByIndex(i)
            If oFld.Text.Length > 0 Then
                'U If at least one field contains a value, we treat the extraction field as if they contain a value.
                m_bExtractionFieldContainValues = True
            End If
            sFldName = oFld.Name
            oRefFieldSetting = oReferenceSettings.FieldItemByName(sFldName)
            oFieldData = GetFieldData(sFldName)
            If Not oFieldData Is Nothing Then
                If Not oRefFieldSetting Is Nothing AndAlso oRefFieldSetting.UseForCompare Then
                    If oFld.Text <> oFieldData.Value Then
                        m_bExtractionValid = False
                        If Len(oFld.Text) > 0 Then
                            oFieldData.FieldState = clsRefDocument.RefFieldState.RefFieldStateIncorrect
                        Else
                            oFieldData.FieldState = clsRefDocument.RefFieldState.RefFieldStateEmpty
                        End If
                    Else
                        oFieldData.FieldState = clsRefDocument.RefFieldState.RefFieldStateCorrect
                    End If
                    m_bFieldsCompared = True
                Else
                    oFieldData.FieldState = clsRefDocument.RefFieldState.RefFieldStateNoCompare
                End If
            End If
        Next i
    End Sub
    
    Private Sub LoadXDoc()
		m_oXDoc = New CscXDocument

		Call m_oXDoc.Load(m_XDocFilename)

		m_oXDocFields = New XDocFields(m_oXDoc.Fields, eFieldSource.fsXDoc)

		' Reference data exists only when the document carries at least one field, and the
		' snapshot is taken from those fields as loaded.
		If m_oXDoc.Fields.Count > 0 Then
			SaveReferenceData()
			m_bHasReferenceData = True
		Else
			m_bHasReferenceData = False
		End If

		m_bHasOCR = False
		' The document counts as OCRed as soon as any representation holds at least one word.
		For i As Integer = 0 To m_oXDoc.Representations.Count - 1
			If m_oXDoc.Representations.ItemByIndex(i).Words.Count > 0 Then
				m_bHasOCR = True
				Exit For
			End If
		Next
	End Sub

    ''' <summary>
    ''' Linear search by exact name; returns Nothing when no stored field matches.
    ''' </summary>
    Public Function GetFieldData(ByVal FieldName As String) As clsFieldData
        For i As Integer = 0 To m_Fields.Count - 1
            Dim oFieldData As clsFieldData = m_Fields(i)
            If oFieldData.Name = FieldName Then
                Return oFieldData
            End If
        Next
        Return Nothing
    End Function

    Private Sub SaveReferenceData()
        For i As Integer = 0 To m_oXDoc.Fields.Count - 1
            Dim oFld As CscXDocField = m_oXDoc.Fields.ItemByIndex(i)
            Dim oFieldData As New clsFieldData(oFld.Name, oFld.Text)
            m_Fields.Add(oFieldData)
        Next i
    End Sub

    Public Enum RefFieldState
        RefFieldStateEmpty
        RefFieldStateCorrect
        RefFieldStateIncorrect
        RefFieldStateNoCompare
    End Enum

    ''' <summary>
    ''' Reference value for one field. PageNr starts at -1, and the position members stay 0 because
    ''' SaveReferenceData fills only name and value.
    ''' </summary>
    Public Class clsFieldData
        Public Name As String
        Public Value As String
        Public PageNr As Integer = -1
        Public Left As Integer
        Public Top As Integer
        Public Width As Integer
        Public Height As Integer
        Public FieldState As RefFieldState

        Public Sub New(ByVal NewName As String, ByVal NewValue As String)
            Name = NewName
            Value = NewValue
            ' Every field starts as NoCompare until ValidateFields assigns a state.
            FieldState = RefFieldState.RefFieldStateNoCompare
        End Sub
    End Class
End Class
