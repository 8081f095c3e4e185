' Stand-in for the new-samples (online learning) database library (Galtarix.Mailroom.NewSamples):
' the sample rows, their filter options and the filter dialog. Not the maker's library.

''' <summary>
''' The database of new samples; DBFilename is that of the open database, empty while closed.
''' </summary>
Public Class NewSamplesDatabase
    Public Property MsgBoxTitle() As String = ""
    Public Property DBFilename() As String = ""

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return DBFilename <> ""
        End Get
    End Property

    Public Sub Open(ByVal sFilename As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub Close()
        DBFilename = ""
    End Sub

    Public Function GetTrainDocs(ByVal oActiveFilters As List(Of FilterOption)) As List(Of TrainDoc)
        Throw New NotImplementedException()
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

    Public Function GetByFilename(ByVal sXDCFilename As String) As Boolean
        Throw New NotImplementedException()
    End Function

    Public Sub UpdateCompleted(ByVal bCompleted As Boolean)
        Throw New NotImplementedException()
    End Sub

    Public Sub Delete()
        Throw New NotImplementedException()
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
End Class

''' <summary>
''' The filter options of one new-samples folder: one option per type.
''' </summary>
Public Class TrainDocFilterOptions
    Private ReadOnly m_sFolder As String
    Private ReadOnly m_Options As New List(Of FilterOption)

    Public Sub New(ByVal sFolder As String)
        m_sFolder = sFolder
        For Each eType As FilterOption.FilterOptionType In [Enum].GetValues(GetType(FilterOption.FilterOptionType))
            m_Options.Add(New FilterOption(eType))
        Next
    End Sub

    Public Function GetByType(ByVal eType As FilterOption.FilterOptionType) As FilterOption
        Return m_Options.Find(Function(o) o.Type = eType)
    End Function

    Public Function GetAllActive() As List(Of FilterOption)
        Return m_Options.FindAll(Function(o) o.Active)
    End Function

    Public Function GetFilterString() As String
        Throw New NotImplementedException()
    End Function

    Public Sub SaveToDataSet()
        Throw New NotImplementedException()
    End Sub
End Class

Public Class dlgFilterOptions
    Inherits Form

    Public Event OnApplyFilterOptions()

    Public Property HelpContextID() As Integer

    Public Function GetFilterOptions(ByVal oOptions As TrainDocFilterOptions, ByVal oDatabase As NewSamplesDatabase, ByVal sTitle As String, ByVal sPrivateFolder As String, ByVal sCaption As String) As Boolean
        Throw New NotImplementedException()
    End Function
End Class
