''' <summary>
''' Summary of ILicenseProvider.
''' </summary>
Public Interface ILicenseProvider

    ''' <summary>
    ''' Implementations must run this before the query members are used.
    ''' </summary>
    Sub Init()

    Sub CleanupLicensing()

    Property Retry() As Boolean


    ''' <summary>
    ''' Returns whether an expiration was read; the date string is written back through
    ''' ExpirationDate.
    ''' </summary>
    Function GetLicenseExpiration(ByRef ExpirationDate As String) As Boolean

    Function VolumeLicenseExists(ByVal lVolumeID As Integer) As Boolean

    ''' <summary>
    ''' Fills lVolumeUsed by reference in addition to returning an Integer.
    ''' </summary>
    Function UseVolumeLicense(ByVal lVolumeID As Integer, ByRef lVolumeUsed As Integer) As Integer

    Function CheckFeatureLicense(ByVal LicenseID As Integer, ByVal nChallenge As Integer) As Boolean

    Function GetDisplaySerialNumber() As String

    Function IsEvaluationMode() As Boolean

    Sub RequestStationLicense(ByVal LicenseID As Integer)

    Sub ReleaseStationLicense(ByVal LicenseID As Integer)

End Interface
