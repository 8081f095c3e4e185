' Holds a named set of field definitions, with value collections read through properties.
' SetupGroup must run first, because SetFieldVals walks m_FieldDefs by index. SetFieldVals
' replaces FieldVals with a new collection on each call and tests, for each definition, whether
' the document has a field of that name.
Option Strict On
Option Explicit On

Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Public Class clsFieldGroup
    Private m_Name As String
    Private m_FieldDefs As CscFieldDefs
    Private m_FieldVals As CscXDocFields
    Private m_ExtrFieldVals As CscXDocFields

    Public Sub SetupGroup(ByVal sGroupName As String, ByVal oFields As CscFieldDefs)
        m_Name = sGroupName
        m_FieldDefs = oFields
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Name = m_Name
        End Get
    End Property

    Public ReadOnly Property FieldDefs() As CscFieldDefs
        Get
            FieldDefs = m_FieldDefs
        End Get
    End Property

    Public ReadOnly Property FieldVals() As CscXDocFields
        Get
            FieldVals = m_FieldVals
        End Get
    End Property

    Public ReadOnly Property ExtrFieldVals() As CscXDocFields
        Get
            ExtrFieldVals = m_ExtrFieldVals
        End Get
    End Property

    ''' <summary>
    ''' Calling this before SetupGroup fails on m_FieldDefs.Count, since the definitions are still
    ''' Nothing.
    ''' </summary>
    Public Sub SetFieldVals(ByVal oXDoc As CscXDocument)
        Dim i As Integer
        Dim oFieldDef As CscFieldDef

        m_FieldVals = New CscXDocFields

        For i = 0 To m_FieldDefs.Count - 1
            oFieldDef = m_FieldDefs.Item(i)
            If oXDoc.Fields.Exists(oFieldDef.Name) Then
            End If
        Next i
    End Sub

    Public Sub SetExtrFieldVals(ByVal oXDoc As CscXDocument)
    End Sub
End Class
