' Example of parts 003 and 005: the OEM branding library loaded from this program's folder, licence
' data from the two licence clients (the stand-ins in stubs/ refuse), then the OEM licence state.
Imports System.IO
Imports Galtarix.Licensing
Imports Galtarix.OEM

Module Program

    Sub Main()
        ' The folder is non-empty, so InitResources loads the branding library from that folder by
        ' appending a backslash and the library's file name.
        Dim sFolder As String = Path.GetDirectoryName(GetType(Program).Assembly.Location)
        Dim oOEM As New OEMInfo()
        Dim oKB As IOEM_KBAdministration = oOEM.InitKBAdministrationResources(sFolder, sFolder)
        Console.WriteLine("OEM module: {0} ({1})", oKB.ModuleName, oKB.MsgBoxTitle)

        Dim oProvider As New clsLicenseProvider()
        Dim oSAL As clsLicenceData50 = oProvider.GetLicDataSAL(oKB.MsgBoxTitle)
        Console.WriteLine("GetLicDataSAL: {0}", Describe(oSAL))
        Console.WriteLine("GetLicDataAC: {0}", Describe(oProvider.GetLicDataAC(oKB.MsgBoxTitle)))
        Console.WriteLine("IsLicenseIDAvailableSAL({0}): {1}", clsLicenceData50.LICID_Table, oProvider.IsLicenseIDAvailableSAL(clsLicenceData50.LICID_Table, False))
        Console.WriteLine("IsLicenseIDAvailableAC({0}): {1}", clsLicenceData50.LICID_Table, oProvider.IsLicenseIDAvailableAC(clsLicenceData50.LICID_Table, False))
        Console.WriteLine("RequestStationLicenseKC({0}): {1}", clsLicenceData50.LICID_Table, oProvider.RequestStationLicenseKC(clsLicenceData50.LICID_Table, False, oKB.MsgBoxTitle))
        oProvider.ReleaseStationLicenseKC(clsLicenceData50.LICID_Table, False)
        Console.WriteLine("ReleaseStationLicenseKC({0}): done", clsLicenceData50.LICID_Table)

        ' The SAL result is handed to the Licensing created above, and the following lines report
        ' that object's state.
        oOEM.License.SetLicense(oSAL)
        Console.WriteLine("License.LicenseType: {0}", oOEM.License.LicenseType)
        Console.WriteLine("License.IsExpired(True): {0}", oOEM.License.IsExpired(True))
        Console.WriteLine("IsFeatureIDLicensed(17): {0}", oSAL.IsFeatureIDLicensed(17))
    End Sub

    Private Function Describe(ByVal oLic As clsLicenceData50) As String
        ' A client that returns no licence data is shown as "Nothing" rather than failing on the
        ' field reads below.
        If oLic Is Nothing Then Return "Nothing"
        ' Every public Boolean field of the licence data that is True counts as a granted feature,
        ' listed by field name; if there are none, "none" is printed.
        Dim asGranted As String() = GetType(clsLicenceData50).GetFields().
            Where(Function(f) f.FieldType Is GetType(Boolean) AndAlso CBool(f.GetValue(oLic))).
            Select(Function(f) f.Name).ToArray()
        Return String.Format("LicType {0}, serial number ""{1}"", expires ""{2}"", features granted: {3}",
                             oLic.LicType, oLic.DongleNumber, oLic.Expires, If(asGranted.Length = 0, "none", String.Join(", ", asGranted)))
    End Function

End Module
