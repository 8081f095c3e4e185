Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Galtarix.Licensing
Imports Galtarix.OEM
Imports Xunit

''' <summary>
''' One class, so the tests that set the shared test client never run beside those that use the
''' licence-client stand-ins; in the KBAdmin collection, so its message boxes never come up beside
''' the main window's forms on another thread.
''' </summary>
<Collection("KBAdmin")>
Public Class LicenseProviderTests

    ''' <summary>
    ''' Grants every feature; the expiry and the volume left are the test's.
    ''' </summary>
    Private Class TestLicClient
        Implements ILicenseProvider
        ''' <summary>
        ''' These fields are set through the With initialiser in each test and read back by the
        ''' interface methods below.
        ''' </summary>
        Public Evaluation As Boolean
        Public Expiry As String
        Public ExpiryReadable As Boolean
        Public VolumeLeft As Integer

        Public Sub Init() Implements ILicenseProvider.Init
        End Sub
        Public Sub CleanupLicensing() Implements ILicenseProvider.CleanupLicensing
        End Sub
        Public Property Retry As Boolean Implements ILicenseProvider.Retry
        ''' <summary>
        ''' The expiry goes back through the ByRef argument. The return value only says whether it
        ''' could be read, so a test can pass a date together with False.
        ''' </summary>
        Public Function GetLicenseExpiration(ByRef ExpirationDate As String) As Boolean Implements ILicenseProvider.GetLicenseExpiration
            ExpirationDate = Expiry
            Return ExpiryReadable
        End Function
        Public Function VolumeLicenseExists(ByVal lVolumeID As Integer) As Boolean Implements ILicenseProvider.VolumeLicenseExists
            Return True
        End Function
        ''' <summary>
        ''' The volume left is returned whatever volume ID is asked for, and lVolumeUsed keeps
        ''' whatever value the caller passed in.
        ''' </summary>
        Public Function UseVolumeLicense(ByVal lVolumeID As Integer, ByRef lVolumeUsed As Integer) As Integer Implements ILicenseProvider.UseVolumeLicense
            Return VolumeLeft
        End Function
        Public Function CheckFeatureLicense(ByVal LicenseID As Integer, ByVal nChallenge As Integer) As Boolean Implements ILicenseProvider.CheckFeatureLicense
            Return True
        End Function
        Public Function GetDisplaySerialNumber() As String Implements ILicenseProvider.GetDisplaySerialNumber
            Return "SN-1"
        End Function
        Public Function IsEvaluationMode() As Boolean Implements ILicenseProvider.IsEvaluationMode
            Return Evaluation
        End Function
        Public Sub RequestStationLicense(ByVal LicenseID As Integer) Implements ILicenseProvider.RequestStationLicense
        End Sub
        Public Sub ReleaseStationLicense(ByVal LicenseID As Integer) Implements ILicenseProvider.ReleaseStationLicense
        End Sub
    End Class

    ''' <summary>
    ''' Collects the names of the public Boolean fields that are True, in the order GetFields gives
    ''' them. Non-Boolean fields, such as LicType, are ignored.
    ''' </summary>
    Private Shared Function Granted(ByVal lic As clsLicenceData50) As String()
        Return GetType(clsLicenceData50).GetFields().
            Where(Function(f) f.FieldType Is GetType(Boolean) AndAlso CBool(f.GetValue(lic))).
            Select(Function(f) f.Name).ToArray()
    End Function

    Private Shared Function LicDataFrom(ByVal oClient As TestLicClient) As clsLicenceData50
        Dim oProvider As New clsLicenseProvider()
        oProvider.SetTestLicClient(oClient)
        Try
            Return oProvider.GetLicDataSAL("Licence test")
        Finally
            oProvider.SetTestLicClient(Nothing)
        End Try
    End Function

    <Fact>
    Public Sub LicenceClientsGrantNoFeature()
        Dim oProvider As New clsLicenseProvider()
        ' With no test client set, the SAL and AC paths both return an object rather than Nothing,
        ' with every feature off, type Full and an empty dongle number.
        For Each lic As clsLicenceData50 In {oProvider.GetLicDataSAL("Licence test"), oProvider.GetLicDataAC("Licence test")}
            Assert.NotNull(lic)
            Assert.Empty(Granted(lic))
            Assert.Equal(clsLicenceData50.eLicType.Full, lic.LicType)
            Assert.Equal("", lic.DongleNumber)
        Next
    End Sub

    <Fact>
    Public Sub RefusedLicenceIDIsNotAvailable()
        Dim oProvider As New clsLicenseProvider()
        Assert.False(oProvider.IsLicenseIDAvailableSAL(209, False))
        Assert.False(oProvider.IsLicenseIDAvailableAC(209, False))
    End Sub

    <Fact>
    Public Sub StationLicenceIsRefusedWithItsMessageAndReleasedAfterwards()
        Dim oProvider As New clsLicenseProvider()
        Using oBoxes As New ModalBoxes(Function(f) DialogResult.OK)
            ' The refusal shows exactly one message box; ModalBoxes answers it with OK and records
            ' its text.
            Assert.False(oProvider.RequestStationLicenseKC(525, False, "Licence test"))
            Assert.Equal({"Licence 525 refused: no licence server is available."}, oBoxes.Seen)
        End Using
        ' The release comes after the Using has ended, so this line only has to run through
        ' without raising.
        oProvider.ReleaseStationLicenseKC(525, False)
    End Sub

    ''' <summary>
    ''' The help file of an assembly: in the folder of the culture's short name beside it while it is
    ''' there, else beside the assembly. No help viewer is here, so the question names the file taken.
    ''' </summary>
    <Fact>
    Public Sub HelpFileIsTakenFromTheCultureFolderElseBesideTheAssembly()
        Dim oAssembly As Assembly = GetType(clsLicenseProvider).Assembly
        Dim sDir As String = Path.GetDirectoryName(oAssembly.Location)
        ' sr-Latn is the parent culture of sr-Latn-RS, the culture set below, so it is the folder
        ' checked first.
        Dim sCultureFolder As String = Path.Combine(sDir, "sr-Latn")
        Dim oCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Directory.CreateDirectory(sCultureFolder)
        File.WriteAllText(Path.Combine(sCultureFolder, "Galtarix.Licensing.chm"), "")
        Thread.CurrentThread.CurrentCulture = New CultureInfo("sr-Latn-RS")
        Try
            ' The stored help file name for the empty key is cleared first, so the lookup starts
            ' afresh.
            modHelp.HelpFileName("") = Nothing
            ' Answering No to each question stops at the question itself. The two recorded texts
            ' show which path each call chose: the culture folder while the file is there, then
            ' the assembly's folder once it is deleted.
            Using oBoxes As New ModalBoxes(Function(f) DialogResult.No)
                modHelp.ShowHelp(0, 0, oAssembly, "Help test", "Private")
                File.Delete(Path.Combine(sCultureFolder, "Galtarix.Licensing.chm"))
                modHelp.ShowHelp(0, 0, oAssembly, "Help test", "Private")
                Assert.Equal({sDir & "\sr-Latn\Galtarix.Licensing.chm", sDir & "\Galtarix.Licensing.chm"}.Select(
                             Function(s) "Cannot find the help file " & s & ". Do you want to look for it yourself?"), oBoxes.Seen)
            End Using
        Finally
            ' The culture is restored and the culture folder removed even when an assertion fails,
            ' because the folder sits beside the assembly that other tests load.
            Thread.CurrentThread.CurrentCulture = oCulture
            Directory.Delete(sCultureFolder, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rows: an expiry in the past and readable grants nothing; a far-future expiry grants every
    ''' feature; an unreadable expiry, whatever date it carries, grants every feature.
    ''' </summary>
    <Theory>
    <InlineData("2000-01-31", True, False)>
    <InlineData("9999-12-31", True, True)>
    <InlineData("2000-01-01", False, True)>   ' an unreadable expiry counts as not expired
    Public Sub EvaluationFollowsTheExpiry(ByVal sExpiry As String, ByVal bReadable As Boolean, ByVal bGranted As Boolean)
        Dim lic As clsLicenceData50 = LicDataFrom(New TestLicClient With {.Evaluation = True, .Expiry = sExpiry, .ExpiryReadable = bReadable})
        ' The names are listed in field order because Granted returns them in that order and
        ' Assert.Equal compares the sequences.
        Dim sAll As String() = {"Base_5Fields", "Base_UnlimitedFields", "Base_OldPageCount", "Loc_LineItemMatching",
            "Loc_Vendor", "Loc_Table", "Loc_A2iA_Field", "Loc_A2iA_Check", "Loc_A2iA_Document", "Eval_Invoice",
            "Module_Validation", "Module_Verification", "Module_DocumentReview", "Module_Correction",
            "WebModule_Validation", "WebModule_Verification", "WebModule_DocumentReview", "WebModule_Correction",
            "Kadmos", "DocumentSeparation", "ProjectPlanner", "ArabicOCR"}
        Assert.Equal(If(bGranted, sAll, New String() {}), Granted(lic))
        ' Evaluation mode makes the type Demo whether or not features are granted, and the expiry
        ' string is copied through unchanged.
        Assert.Equal(clsLicenceData50.eLicType.Demo, lic.LicType)
        Assert.Equal(sExpiry, lic.Expires)
    End Sub

    ''' <summary>
    ''' With 5 left, the volume features are granted; with 0 left, they are not.
    ''' </summary>
    <Theory>
    <InlineData(5, True)>
    <InlineData(0, False)>
    Public Sub VolumeFeatureNeedsVolumeLeft(ByVal nLeft As Integer, ByVal bGranted As Boolean)
        Dim lic As clsLicenceData50 = LicDataFrom(New TestLicClient With {.VolumeLeft = nLeft})
        Assert.Equal(bGranted, lic.Base_5Fields)
        Assert.Equal(bGranted, lic.Kadmos)
        ' Module_Validation does not depend on volume, so it stays granted in both rows.
        Assert.True(lic.Module_Validation)   ' no volume to it
        Assert.Equal(clsLicenceData50.eLicType.Full, lic.LicType)
        ' The dongle number is the client's display serial number.
        Assert.Equal("SN-1", lic.DongleNumber)
    End Sub

End Class
