' Extends the library's license client connection and keeps the last-used server and volume data
' in memory through its load/save callback overrides. When the library saves the last server, this
' class compares it with the backup server's name. It records whether the backup is in use and
' raises SwitchedToBackup or RestoredToPrimary. The constructor resets state and calls Initialize,
' which passes options to the base class's Init.
Option Strict On
Option Explicit On 

Imports Galtarix.SAL.Client

Public Class clsLicenseClientConnection
    Inherits SALicClientConnection

    Public Event SwitchedToBackup()
    Public Event RestoredToPrimary()

    Private mLastServer As String = String.Empty
    Private mBackupSrv As String = String.Empty
    Private mUsingBackup As Boolean = False
    Private mRetryCount As Integer = RETRIES
    Private mVolume As String = String.Empty
    ''' <summary>
    ''' Server info array built with fixed arguments.
    ''' </summary>
    Private mArr As New SALicServerInfoArray(30, 300, False)

    Const RETRIES As Integer = 10

    Public Overrides Function OnLastServerLoad() As String
        Return mLastServer
    End Function

    ''' <summary>
    ''' Trace: last "" saved "A" gives no event; "A" then backup "B" raises SwitchedToBackup; "B"
    ''' then "A" raises RestoredToPrimary. Any change to a non-backup server after a known one
    ''' raises RestoredToPrimary.
    ''' </summary>
    Public Overrides Sub OnLastServerSave(ByVal strLastServer As String)
        mBackupSrv = LoadServerInfoList().GetBackupServer.Name
        If mBackupSrv <> String.Empty AndAlso mBackupSrv = strLastServer Then
            mUsingBackup = True
            RaiseEvent SwitchedToBackup()
        Else
            mUsingBackup = False
            If mLastServer <> String.Empty AndAlso _
                mLastServer <> strLastServer Then
                RaiseEvent RestoredToPrimary()
            End If
        End If
        ' Recorded after the comparisons, so they see the previous server.
        mLastServer = strLastServer
    End Sub

    Public Overrides Sub OnRetry(ByVal args As Galtarix.SAL.Client.SALicClientConnection.SARetryCallbackArgs)

    End Sub

    ''' <summary>
    ''' Volume data lives only in this instance, so a new connection starts with an empty string.
    ''' </summary>
    Public Overrides Function OnVolumeDataLoad() As String
        Return mVolume
    End Function

    Public Overrides Sub OnVolumeDataSave(ByVal strVol As String)
        mVolume = strVol
    End Sub

    Public Sub New()
        mRetryCount = RETRIES
        mUsingBackup = False
        mBackupSrv = String.Empty
        mLastServer = String.Empty
        Initialize()
    End Sub


    Public Sub Initialize()
        ' Sleep(0) yields the rest of the current time slice before the connection is initialised.
        Threading.Thread.Sleep(0)
        Dim opt As New SALicClientOptions
        opt.DebugName = "KTT License"
        ' InstanceID 0 and the debug name are fixed for every connection this class creates.
        opt.InstanceID = 0
        Init(opt)
    End Sub

    Public ReadOnly Property UsingBackupServer() As Boolean
        Get
            Return mUsingBackup
        End Get
    End Property

    Public Function GetDisplayAscentSerialNumber() As String
        ' Exposes the base class's product serial number under this method name.
        Return GetDisplayProductSerialNumber()
    End Function
End Class
