' Implements the license provider contract by forwarding each call to one
' clsLicenseClientConnection, created in the constructor and kept in m_oLicClient. Init forwards
' to Initialize on that connection. CleanupLicensing disposes it and clears the field, so any
' member called afterward dereferences Nothing. Several members turn exceptions from the
' connection into a False result instead of letting them propagate. Station license requests and
' releases do nothing.
Imports Galtarix.KSALicClnt

''' <summary>
''' Summary of clsSALLicenseProvider.
''' </summary>
Public Class clsSALLicenseProvider
    Implements ILicenseProvider
    Private m_oLicClient As clsLicenseClientConnection

    Public Sub New()
        ' creates a new instance of clsLicenseClientConnection
        m_oLicClient = New clsLicenseClientConnection()
    End Sub

    Public Sub Init() Implements ILicenseProvider.Init

        ' initializes the instance of clsLicenseClientConnection
        m_oLicClient.Initialize()
    End Sub

    Public Sub CleanupLicensing() Implements ILicenseProvider.CleanupLicensing
        ' Releases the clsLicenseClientConnection object
        If Not (m_oLicClient Is Nothing) Then
            m_oLicClient.ClientDispose()
            m_oLicClient = Nothing
        End If
    End Sub

    Public Sub SetLicenseName(ByVal id As Integer, ByVal name As String)
        m_oLicClient.SetLicenseName(id, name)
    End Sub

    Public Function GetLicenseExpiration(ByRef ExpirationDate As String) As Boolean Implements ILicenseProvider.GetLicenseExpiration
        Dim ExpDate As Date

        ' This default is returned to the caller whenever the lookup yields Nothing or throws,
        ' since those paths return before it is overwritten.
        ExpirationDate = "2000-01-01"

        Try
            Dim ksaLic As Object ' KSALICCLNTLib.clsKSALic
            ' Expiration is always read from license ID 0.
            ksaLic = m_oLicClient.GetLicenseInfoFromID(0)

            If ksaLic Is Nothing Then
                Return False
            End If
            ' Expires is read late-bound from an Object, so a missing member or a value that
            ' cannot convert to Date throws and is caught as False.
            ExpDate = ksaLic.Expires

            ExpirationDate = ExpDate.ToString("yyyy-MM-dd")
            ' 1899-12-30 is the zero OLE Automation date, so an unset expiry becomes an empty
            ' string while the method still returns True.
            If ExpirationDate = "1899-12-30" Then ExpirationDate = ""

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    Public Property Retry() As Boolean Implements ILicenseProvider.Retry
        Get
            Return m_oLicClient.Retry
        End Get
        Set(ByVal Value As Boolean)
            m_oLicClient.Retry = Value
        End Set
    End Property

    Public Function VolumeLicenseExists(ByVal lVolumeID As Integer) As Boolean Implements ILicenseProvider.VolumeLicenseExists
        Try
            ' Existence depends only on whether the lookup throws; the returned object is ignored,
            ' so a Nothing result still counts as existing.
            m_oLicClient.GetLicenseInfoFromID(lVolumeID)
            VolumeLicenseExists = True
        Catch ex As Exception
            VolumeLicenseExists = False
        End Try
    End Function

    Public Function UseVolumeLicense(ByVal lVolumeID As Integer, ByRef lVolumeUsed As Integer) As Integer Implements ILicenseProvider.UseVolumeLicense
        Dim iRemovedQty As Short = 0

        ' iRemovedQty starts at 0 and whatever the client writes to it is discarded; only the
        ' return value and lVolumeUsed reach the caller.
        UseVolumeLicense = m_oLicClient.UseVolumeLicense(lVolumeID, lVolumeUsed, iRemovedQty)
    End Function

    Public Function CheckFeatureLicense(ByVal LicenseID As Integer, ByVal nChallenge As Integer) As Boolean Implements ILicenseProvider.CheckFeatureLicense
        Dim Result As Boolean = True

        Try
            ' nChallenge is not forwarded; 0 is passed instead, and any exception makes the check
            ' return False.
            m_oLicClient.CheckFeatureLicense(LicenseID, 0)
        Catch ex As Exception
            Result = False
        End Try

        Return Result
    End Function

    Public Function GetDisplaySerialNumber() As String Implements ILicenseProvider.GetDisplaySerialNumber
        Return m_oLicClient.GetDisplayAscentSerialNumber()
    End Function

    Public Function IsEvaluationMode() As Boolean Implements ILicenseProvider.IsEvaluationMode
        Return m_oLicClient.IsEvaluationMode()
    End Function

    ''' <summary>
    ''' Empty body, so releasing a station license has no effect.
    ''' </summary>
    Public Sub ReleaseStationLicense(ByVal LicenseID As Integer) Implements ILicenseProvider.ReleaseStationLicense

    End Sub

    ''' <summary>
    ''' Empty body, so requesting a station license has no effect.
    ''' </summary>
    Public Sub RequestStationLicense(ByVal LicenseID As Integer) Implements ILicenseProvider.RequestStationLicense

    End Sub

End Class
