Imports System.IO
Imports Galtarix.OEM
Imports Xunit

Public Class OEMTests

    ''' <summary>
    ''' The test output folder, with any trailing separator trimmed, which the first test expects to
    ''' hold the product DLL.
    ''' </summary>
    Private ReadOnly m_sBinDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)

    <Fact>
    Public Sub InitResourcesLoadsTheProductFromAFolder()
        Dim oInfo As New OEMInfo()
        ' The same folder goes in both arguments, and the returned object must share the OEMInfo's
        ' own License instance.
        Dim oKB As IOEM_KBAdministration = oInfo.InitKBAdministrationResources(m_sBinDir, m_sBinDir)
        Assert.Equal("Knowledge Base Administration", oKB.ModuleName)
        Assert.False(String.IsNullOrEmpty(oKB.MsgBoxTitle))
        Assert.Same(oInfo.License, oKB.License)

        ' With an empty second argument, the sync tool is expected to come back with no License.
        Dim oSync As IOEM_SyncTool = oInfo.InitSyncToolResources(m_sBinDir, "")
        Assert.Equal("Synchronization Tool", oSync.ModuleName)
        Assert.Null(oSync.License)
    End Sub

    <Fact>
    Public Sub InitResourcesFailsWithItsOwnMessageWhenTheDllIsAbsent()
        ' A GUID in "N" format (32 hex digits, no hyphens) keeps the folder name unique per run.
        Dim sEmpty As String = Path.Combine(Path.GetTempPath(), "oem-empty-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sEmpty)
        Try
            ' Assert.Throws(Of Exception) passes only for exactly Exception, not a subclass of it.
            Dim ex As Exception = Assert.Throws(Of Exception)(Function() New OEMInfo().InitKBAdministrationResources(sEmpty, sEmpty))
            ' StartsWith lets the message carry more text after the two fixed lines.
            Assert.StartsWith("Galtarix.OEM.Product.OEMKBAdministrationInfo does not support the expected interface." & vbNewLine &
                              "Could not load Galtarix.OEM.Product.dll.", ex.Message)
        Finally
            ' Directory.Delete without the recursive flag needs the folder empty, which this test
            ' leaves it.
            Directory.Delete(sEmpty)
        End Try
    End Sub

    <Fact>
    Public Sub SetLicenseThenIsExpired()
        Dim oLic As New OEM.Licensing(OEM.Licensing.eApplicationType.Configuration, "Title")
        Assert.True(oLic.IsExpired(True))   ' nothing set yet

        Dim oData As New clsLicenceData50()
        oData.LicType = clsLicenceData50.eLicType.Eval
        ' An Eval licence dated two days ago must count as expired and report its type as "Demo".
        oData.Expires = Now.AddDays(-2).ToString("yyyy-M-d")
        oData.ProjectPlanner = True
        oLic.SetLicense(oData)
        Assert.True(oLic.IsExpired(True))
        Assert.Equal("Demo", oLic.LicenseType)
        Assert.True(oLic.ProjectPlanner)

        oData.Expires = Now.ToString("yyyy-M-d")   ' valid through the whole expiry day
        oLic.SetLicense(oData)
        Assert.False(oLic.IsExpired(True))

        ' With no expiry and type None, the expiry date becomes DateTime.MaxValue and the type
        ' becomes NOLIC.
        oData.Expires = Nothing
        oData.LicType = clsLicenceData50.eLicType.None
        oLic.SetLicense(oData)
        Assert.False(oLic.IsExpired(True))
        Assert.Equal(DateTime.MaxValue, oLic.ExpirationDate2)
        Assert.Equal(oLic.NOLIC, oLic.LicenseType)
    End Sub

    <Fact>
    Public Sub IsFeatureIDLicensedFollowsTheFlags()
        Dim oData As New clsLicenceData50()
        oData.Base_5Fields = True
        ' Setting Base_5Fields is expected to license ID 17 only, and not the LICID_Base5Fields
        ' constant.
        Assert.True(oData.IsFeatureIDLicensed(17))
        Assert.False(oData.IsFeatureIDLicensed(12))
        Assert.False(oData.IsFeatureIDLicensed(clsLicenceData50.LICID_Base5Fields))
    End Sub

End Class
