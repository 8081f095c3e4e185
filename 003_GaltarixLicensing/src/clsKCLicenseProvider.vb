' Adapts a COM license-client object, created by ProgID and called late-bound (Option Strict Off
' allows this), to the ILicenseProvider interface. The constructor creates the object, and Init
' must be called on it before any query. Most methods forward to that object. Several of them turn
' exceptions into a False result. CleanupLicensing disposes the object and drops the reference, so
' the instance cannot be used afterwards.
Option Strict Off
Option Explicit On

Public Class clsKCLicenseProvider
    Implements Galtarix.Licensing.ILicenseProvider

    ''' <summary>
    ''' Declared as Object, so every member is resolved at run time; a wrong member name or
    ''' signature shows up only as a run-time exception.
    ''' </summary>
    Private m_oLicClient As Object    'late bound object for ACLicClnt.LicClientConnection

    Public Sub New()
        ' CreateObject throws if the ProgID is not registered, so construction itself fails in
        ' that case.
        m_oLicClient = CreateObject("ACLicClnt.LicClientConnection")
    End Sub

    Public Sub Init() Implements Galtarix.Licensing.ILicenseProvider.Init
        m_oLicClient.Init()
    End Sub

    Public Sub CleanupLicensing() Implements Galtarix.Licensing.ILicenseProvider.CleanupLicensing
        ' The Nothing guard lets CleanupLicensing be called more than once without error.
        If Not m_oLicClient Is Nothing Then
            m_oLicClient.ClientDispose()
            m_oLicClient = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns True with ExpirationDate as "yyyy-MM-dd", or as "" for a perpetual license. Returns
    ''' False when no info comes back for volume ID 0 or any step throws; in that case the caller
    ''' keeps the preset placeholder string.
    ''' </summary>
    Public Function GetLicenseExpiration(ByRef ExpirationDate As String) As Boolean Implements Galtarix.Licensing.ILicenseProvider.GetLicenseExpiration
        Dim ExpirationDate2 As Date
        Dim vVD As Object        'Late Bound to ACLicClnt.clsVolumeData
        ExpirationDate = "2000-01-01"
        Try
            vVD = m_oLicClient.GetLicenseInfoFromID(0)
            If vVD Is Nothing Then
                Return False
            Else
                ' Late-bound conversion of Expires to Date; a value that cannot convert throws and
                ' is turned into False by the Catch below.
                ExpirationDate2 = vVD.Expires

                ExpirationDate = ExpirationDate2.ToString("yyyy-MM-dd")   'JIRA KCLIC-783 chage date time format

                'KCLIC-411: If you have licensing information but no expiration date the perpetual license typically shows with an expiration of 1899-12-30 12:00:00 AM.
                'If the expiration is perpetual, return an empty string
                If (ExpirationDate = "1899-12-30") Then
                    ExpirationDate = ""
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function


    Public Property Retry() As Boolean Implements Galtarix.Licensing.ILicenseProvider.Retry
        Get
            ' Pure pass-through to the COM object's Retry member.
            Retry = m_oLicClient.Retry
        End Get
        Set(ByVal value As Boolean)
            m_oLicClient.Retry = value
        End Set
    End Property

    Public Function VolumeLicenseExists(ByVal lVolumeID As Integer) As Boolean Implements Galtarix.Licensing.ILicenseProvider.VolumeLicenseExists
        'this is a wrapper for
        'public object GetLicenseInfoFromID(int lVolumeID); within ACLicClnt.DLL

        Try
            ' Only whether this call throws decides the result; the returned license info is
            ' discarded.
            m_oLicClient.GetLicenseInfoFromID(lVolumeID)
            VolumeLicenseExists = True
        Catch ex As Exception
            VolumeLicenseExists = False
        End Try
    End Function

    Public Function UseVolumeLicense(ByVal lVolumeID As Integer, ByRef lVolumeUsed As Integer) As Integer Implements Galtarix.Licensing.ILicenseProvider.UseVolumeLicense
        'copied from ..\lic_ac\clsServerLicCFG.cls; Private Sub UseVolumeLicense()
        Dim vRet As Object         'late bound to Variant
        Dim nResponse As Short     'late bound to integer

        ' The volume-used count is written back through ByRef, and nResponse is discarded. The
        ' Object result is narrowed to Integer implicitly.
        vRet = m_oLicClient.UseVolumeLicense(lVolumeID, lVolumeUsed, nResponse)
        UseVolumeLicense = vRet
    End Function

    Public Sub RequestStationLicense(ByVal LicenseID As Integer) Implements Galtarix.Licensing.ILicenseProvider.RequestStationLicense
        Dim oRetVal As Integer

        ' The output argument is discarded, so a failure reaches the caller only as an exception.
        m_oLicClient.RequestFeatureLicense(LicenseID, oRetVal)
    End Sub

    Public Sub ReleaseStationLicense(ByVal LicenseID As Integer) Implements Galtarix.Licensing.ILicenseProvider.ReleaseStationLicense
        m_oLicClient.ReleaseFeatureLicense(LicenseID)
    End Sub

    Public Function CheckFeatureLicense(ByVal LicenseID As Integer, ByVal nChallenge As Integer) As Boolean Implements Galtarix.Licensing.ILicenseProvider.CheckFeatureLicense
        ' The result starts True and becomes False only when the call below throws.
        CheckFeatureLicense = True
        Try
            m_oLicClient.CheckFeatureLicense(LicenseID, 0)
        Catch ex As Exception
            CheckFeatureLicense = False
        End Try
    End Function

    Public Function GetDisplaySerialNumber() As String Implements Galtarix.Licensing.ILicenseProvider.GetDisplaySerialNumber
        GetDisplaySerialNumber = m_oLicClient.GetDisplayAscentSerialNumber
    End Function
    Public Function IsEvaluationMode() As Boolean Implements Galtarix.Licensing.ILicenseProvider.IsEvaluationMode
        IsEvaluationMode = m_oLicClient.IsEvaluationMode()
    End Function

End Class
