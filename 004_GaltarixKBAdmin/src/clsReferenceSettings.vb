' Holds settings for comparing reference data: a flag that disables supplier extraction, a
' most-recent-first list of reference folders, and a per-field flag that chooses which fields take
' part in the comparison. Load and Save write this state to XML and read it back through the typed
' dataset dsReferenceSettings, with no schema. SetupFieldItems rebuilds the field list from a
' training class and records that class's name. FieldItemsInitializedForClass checks that name
' later. AddRefFolder keeps the folder list deduplicated, newest first and capped.
Imports System.IO
Imports Galtarix.Cascade.Project

Public Class clsReferenceSettings

    Private m_LastRefFolder As New List(Of String)
    Private m_FieldItems As New List(Of clsRefFieldItem)
    Private m_bDisableSupplierExtr As Boolean = False
    Private m_bIsInitialized As Boolean = False
    Private m_MaxRefFolderItems As Integer = 10
    ''' <summary>
    ''' Only SetupFieldItems sets this. After a Load alone it is still Nothing, so
    ''' FieldItemsInitializedForClass returns False for any non-empty class name.
    ''' </summary>
    Private m_sTrainClassName As String

    Public Sub Load(ByVal SettingsFile As String)
        ' If the file is missing, all current state stays as it was, including the initialized
        ' flag.
        If (Not File.Exists(SettingsFile)) Then Return
        Dim ds As New dsReferenceSettings
        ' The lists are cleared first so that the file replaces earlier entries instead of adding
        ' to them. The supplier flag is not reset, however.
        m_FieldItems.Clear()
        m_LastRefFolder.Clear()
        ds.ReadXml(SettingsFile, System.Data.XmlReadMode.IgnoreSchema)
        If ds.CommonFlags.Rows.Count > 0 Then
            Dim row As dsReferenceSettings.CommonFlagsRow = ds.CommonFlags(0)
            ' A null column keeps the flag value the object already held.
            If Not row.IsDisableSupplierExtrNull Then
                Me.m_bDisableSupplierExtr = row.DisableSupplierExtr
            End If
        End If

        For index As Integer = 0 To ds.RefField.Count - 1 Step 1
            Dim dr As dsReferenceSettings.RefFieldRow = ds.RefField(index)
            Dim item As New clsRefFieldItem
            If Not dr.IsNameNull Then item.Name = dr.Name
            If Not dr.IsUseForCompareNull Then item.UseForCompare = dr.UseForCompare
            m_FieldItems.Add(item)
        Next

        For index As Integer = 0 To ds.RefPath.Count - 1 Step 1
            Dim dr As dsReferenceSettings.RefPathRow = ds.RefPath(index)
            If Not dr.IsPathNull Then
                m_LastRefFolder.Add(dr.Path)
            End If
        Next
        m_bIsInitialized = True
    End Sub

    Public Sub Save(ByVal SettingsFile As String)
        Dim ds As New dsReferenceSettings
        ' Save writes exactly one flags row, which matches Load reading only the first row.
        ds.CommonFlags.AddCommonFlagsRow(Me.m_bDisableSupplierExtr)
        For Each item As clsRefFieldItem In m_FieldItems
            ds.RefField.AddRefFieldRow(item.Name, item.UseForCompare)
        Next
        For Each val As String In m_LastRefFolder
            ds.RefPath.AddRefPathRow(val)
        Next
        ds.WriteXml(SettingsFile, System.Data.XmlWriteMode.IgnoreSchema)
    End Sub

    Public Property DisableSupplierExtr() As Boolean
        Set(ByVal NewVal As Boolean)
            m_bDisableSupplierExtr = NewVal
        End Set
        Get
            Return m_bDisableSupplierExtr
        End Get
    End Property

    Public ReadOnly Property LastRefFolderCount() As Integer
        Get
            Return m_LastRefFolder.Count
        End Get
    End Property

    Default Public ReadOnly Property LastRefFolder(ByVal index As Integer) As String
        Get
            Return m_LastRefFolder(index)
        End Get
    End Property

    Public Sub RemoveRefFolder(ByVal index As Integer)
        ' An index at or past the end is quietly ignored.
        If index < m_LastRefFolder.Count Then
            m_LastRefFolder.RemoveAt(index)
        End If
    End Sub

    Public Sub AddRefFolder(ByVal NewVal As String)
        For index As Integer = 0 To m_LastRefFolder.Count - 1 Step 1
            ' Names are matched case-insensitively, and the new spelling replaces the stored one.
            ' For example, adding "c:\b" to ["C:\A","C:\B"] gives ["c:\b","C:\A"].
            If String.Compare(NewVal, m_LastRefFolder(index), True) = 0 Then
                If index = 0 Then Return
                m_LastRefFolder.RemoveAt(index)
                m_LastRefFolder.Insert(0, NewVal)
                Return
            End If
        Next
        m_LastRefFolder.Insert(0, NewVal)
        ' With 10 entries, an insert makes 11, and RemoveAt(10) drops the oldest. Only one entry
        ' is removed per call.
        If m_LastRefFolder.Count > m_MaxRefFolderItems Then
            m_LastRefFolder.RemoveAt(m_MaxRefFolderItems)
        End If
    End Sub

    Public ReadOnly Property FieldItemsInitializedForClass(ByVal sClassName As String) As Boolean
        Get
            If sClassName <> m_sTrainClassName Then
                Return False
            End If
            Return m_bIsInitialized
        End Get
    End Property

    ''' <summary>
    ''' Replaces every field item by one for each field of the class, which keeps the choice an
    ''' item of its name had (those read from the settings file among them); other fields start out
    ''' excluded from the comparison.
    ''' </summary>
    Public Sub SetupFieldItems(ByVal oTrainClass As CscClass)
        ' A copy is taken because m_FieldItems is cleared next, and the earlier choices must still
        ' be looked up.
        Dim oPrevious As New List(Of clsRefFieldItem)(m_FieldItems)

        m_sTrainClassName = oTrainClass.Name
        m_FieldItems.Clear()
        For index As Integer = 0 To oTrainClass.Fields.Count - 1 Step 1
            Dim item As New clsRefFieldItem
            item.Name = oTrainClass.Fields(index).Name
            ' Name matching here is case-sensitive, and an item only counts if it was selected.
            item.UseForCompare = oPrevious.Exists(Function(o) o.Name = item.Name AndAlso o.UseForCompare)
            m_FieldItems.Add(item)
        Next
        m_bIsInitialized = True
    End Sub

    ''' <summary>
    ''' No duplicate check is made. The new item starts with UseForCompare set to False.
    ''' </summary>
    Public Function AddFieldItem(ByVal FieldName As String) As clsRefFieldItem
        Dim item As New clsRefFieldItem
        item.Name = FieldName
        m_FieldItems.Add(item)
        Return item
    End Function

    Public ReadOnly Property FieldItemByIndex(ByVal index As Integer) As clsRefFieldItem
        Get
            Return m_FieldItems(index)
        End Get
    End Property

    Public ReadOnly Property FieldItemByName(ByVal Name As String) As clsRefFieldItem
        Get
            For Each item As clsRefFieldItem In m_FieldItems
                ' Returns the first case-sensitive match, or Nothing if no item has that name.
                If item.Name = Name Then
                    Return item
                End If
            Next
            Return Nothing
        End Get
    End Property

    Public Class clsRefFieldItem
        Public Name As String
        Public UseForCompare As Boolean
        ''' <summary>
        ''' The Friend constructor limits creating items to this assembly. Outside code gets items
        ''' through AddFieldItem or SetupFieldItems.
        ''' </summary>
        Friend Sub New()
        End Sub
    End Class

End Class
