' Stand-in for the SAL licence client library (Galtarix.SAL.Client), the client side of a licence
' server that Galtarix.Licensing.clsLicenseClientConnection derives from. The licence server is not
' here, so this client always refuses: every feature check, volume use and licence lookup throws,
' it is never in evaluation mode and has no serial number. No setting makes it grant anything.
' Not the maker's library.

''' <summary>
''' Connection to the licence server. Derived classes keep the last server and the volume data
''' through the On* callbacks; with no server to reach, this stand-in never calls them.
''' </summary>
Public Class SALicClientConnection

    ''' <summary>
    ''' Handed to OnRetry before a request is retried.
    ''' </summary>
    Public Class SARetryCallbackArgs
    End Class

    Private m_Options As SALicClientOptions
    Private m_bRetry As Boolean = True
    Private m_Servers As New SALicServerInfoArray(30, 300, False)
    Private m_LicenseNames As New Dictionary(Of Integer, String)

    Public Overridable Function OnLastServerLoad() As String
        Return String.Empty
    End Function

    Public Overridable Sub OnLastServerSave(ByVal strLastServer As String)
    End Sub

    Public Overridable Sub OnRetry(ByVal args As SARetryCallbackArgs)
    End Sub

    Public Overridable Function OnVolumeDataLoad() As String
        Return String.Empty
    End Function

    Public Overridable Sub OnVolumeDataSave(ByVal strVol As String)
    End Sub

    Public Sub Init(ByVal options As SALicClientOptions)
        m_Options = options
    End Sub

    Public Sub ClientDispose()
        m_Options = Nothing
    End Sub

    Public Property Retry() As Boolean
        Get
            Return m_bRetry
        End Get
        Set(ByVal value As Boolean)
            m_bRetry = value
        End Set
    End Property

    ''' <summary>
    ''' The configured servers: none here.
    ''' </summary>
    Public Function LoadServerInfoList() As SALicServerInfoArray
        Return m_Servers
    End Function

    ''' <summary>
    ''' The name that refusals of this licence ID give.
    ''' </summary>
    Public Sub SetLicenseName(ByVal id As Integer, ByVal name As String)
        m_LicenseNames(id) = name
    End Sub

    Public Function GetLicenseInfoFromID(ByVal id As Integer) As Object
        Throw Refusal(id)
    End Function

    Public Function CheckFeatureLicense(ByVal id As Integer, ByVal nChallenge As Integer) As Boolean
        Throw Refusal(id)
    End Function

    Public Function UseVolumeLicense(ByVal id As Integer, ByRef nUsed As Integer, ByRef nRemoved As Short) As Integer
        Throw Refusal(id)
    End Function

    Public Function IsEvaluationMode() As Boolean
        Return False
    End Function

    Public Function GetDisplayProductSerialNumber() As String
        Return String.Empty
    End Function

    Private Function Refusal(ByVal id As Integer) As Exception
        Dim sName As String = Nothing
        If Not m_LicenseNames.TryGetValue(id, sName) Then sName = id.ToString()
        Return New InvalidOperationException(String.Format("Licence {0} refused: no licence server is available.", sName))
    End Function

End Class

Public Class SALicClientOptions
    Public DebugName As String
    Public InstanceID As Integer
End Class

''' <summary>
''' The licence servers a connection may use, primary and backup. This stand-in holds none.
''' </summary>
Public Class SALicServerInfoArray
    Private m_Backup As New SALicServerInfo

    Public Sub New(ByVal nTimeout As Integer, ByVal nRetryInterval As Integer, ByVal bLoad As Boolean)
    End Sub

    ''' <summary>
    ''' With no backup server configured, a server with an empty name.
    ''' </summary>
    Public Function GetBackupServer() As SALicServerInfo
        Return m_Backup
    End Function
End Class

Public Class SALicServerInfo
    Public Name As String = String.Empty
End Class
