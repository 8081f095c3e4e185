' Stand-in for the COM licence client ACLicClnt.LicClientConnection, which
' Galtarix.Licensing.clsKCLicenseProvider creates with CreateObject and calls late bound. The
' licence server behind it is not here, so this client always refuses: every feature check,
' volume use, licence lookup and station request throws, it is never in evaluation mode and has
' no serial number. No setting makes it grant anything. Not the maker's library.
Imports System.Runtime.InteropServices

<ProgId("ACLicClnt.LicClientConnection")>
Public Class LicClientConnection

    Private m_bRetry As Boolean = True

    Public Sub Init()
    End Sub

    Public Sub ClientDispose()
    End Sub

    Public Property Retry() As Boolean
        Get
            Return m_bRetry
        End Get
        Set(ByVal value As Boolean)
            m_bRetry = value
        End Set
    End Property

    Public Function GetLicenseInfoFromID(ByVal lID As Integer) As Object
        Throw Refusal(lID)
    End Function

    Public Function CheckFeatureLicense(ByVal lID As Integer, ByVal nChallenge As Integer) As Boolean
        Throw Refusal(lID)
    End Function

    Public Function UseVolumeLicense(ByVal lID As Integer, ByRef lUsed As Integer, ByRef nResponse As Short) As Object
        Throw Refusal(lID)
    End Function

    Public Sub RequestFeatureLicense(ByVal lID As Integer, ByRef lRetVal As Integer)
        Throw Refusal(lID)
    End Sub

    ''' <summary>
    ''' No licence is ever held, so there is nothing to release.
    ''' </summary>
    Public Sub ReleaseFeatureLicense(ByVal lID As Integer)
    End Sub

    Public Function IsEvaluationMode() As Boolean
        Return False
    End Function

    Public Function GetDisplayAscentSerialNumber() As String
        Return String.Empty
    End Function

    Private Function Refusal(ByVal lID As Integer) As Exception
        Return New InvalidOperationException(String.Format("Licence {0} refused: no licence server is available.", lID))
    End Function

End Class
