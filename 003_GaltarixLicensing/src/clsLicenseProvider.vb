' Builds clsLicenceData50 license records and answers single feature-availability questions by
' querying an ILicenseProvider. The SAL-named methods use clsSALLicenseProvider and the
' AC/KC-named methods use clsKCLicenseProvider, unless a shared test substitute has been set. Each
' query creates a provider, optionally turns retry off, calls Init, queries it, and cleans up only
' a real provider. In evaluation mode every feature follows the expiry date. Otherwise each
' feature comes from a presence check and, for most features, a nonzero volume. Station licenses
' are requested and released through one provider kept in a field between the two calls.
Option Strict Off
Option Explicit On

Public Class clsLicenseProvider
    Private m_LLCFilename As String
    ''' <summary>
    ''' Supplies the "lic" message template; the exception text is formatted into it when building
    ''' license data fails.
    ''' </summary>
    Private m_oResMgr As New Resources.ResourceManager("Galtarix.Licensing.clsLicenseProvider_lng", GetType(clsLicenseProvider).Module.Assembly)
    Private m_LicClientStation As Galtarix.Licensing.ILicenseProvider = Nothing
    ''' <summary>
    ''' Shared, so setting it through any instance redirects the queries of every instance to the
    ''' same substitute. This class never disposes the substitute.
    ''' </summary>
    Private Shared m_oTestLicClient As Galtarix.Licensing.ILicenseProvider = Nothing

    Public Sub SetLLCFilename(ByVal LLCFilename As String)
        m_LLCFilename = LLCFilename
    End Sub

    Public Sub SetTestLicClient(ByVal oLicClient As Galtarix.Licensing.ILicenseProvider)
        m_oTestLicClient = oLicClient
    End Sub

    Public Function IsLicenseIDAvailableSAL(ByVal ID As Integer, ByVal bRetry As Boolean) As Boolean
        Dim oLicClient As ILicenseProvider
        If m_oTestLicClient Is Nothing Then
            'use the real clsLicenseProvider
            oLicClient = New Galtarix.Licensing.clsSALLicenseProvider
        Else
            'use the fake clsLicenseProvider
            oLicClient = m_oTestLicClient
        End If

        ' Retry is only ever forced off; with bRetry True the provider keeps its own default.
        If bRetry = False Then
            oLicClient.Retry = False
        End If

        ' Init runs after the Retry setting and before any query.
        oLicClient.Init()

        IsLicenseIDAvailableSAL = CheckACFeature(oLicClient, ID)

        If m_oTestLicClient Is Nothing Then
            'we only set it to Nothing?
            oLicClient = Nothing
        End If
    End Function

    ''' <summary>
    ''' Same flow as IsLicenseIDAvailableSAL, but the real provider is the late-bound
    ''' clsKCLicenseProvider.
    ''' </summary>
    Public Function IsLicenseIDAvailableAC(ByVal ID As Integer, ByVal bRetry As Boolean) As Boolean
        Dim oLicClient As ILicenseProvider
        If m_oTestLicClient Is Nothing Then
            'use the real clsLicenseProvider
            oLicClient = New Galtarix.Licensing.clsKCLicenseProvider
        Else
            'use the fake clsLicenseProvider
            oLicClient = m_oTestLicClient
        End If

        If bRetry = False Then
            oLicClient.Retry = False
        End If

        oLicClient.Init()

        IsLicenseIDAvailableAC = CheckACFeature(oLicClient, ID)

        If m_oTestLicClient Is Nothing Then
            'we only set it to Nothing?
            oLicClient = Nothing
        End If

    End Function

    ''' <summary>
    ''' Any exception, from the serial read through the last feature check, shows a message box and
    ''' makes the result Nothing. Callers must therefore handle a Nothing record.
    ''' </summary>
    Private Function GetLicData(ByVal MsgBoxTitle As String, ByVal bRetry As Boolean, ByVal oLicClient As Galtarix.Licensing.ILicenseProvider) As Galtarix.OEM.clsLicenceData50
        Dim lic As New OEM.clsLicenceData50
        Try

            lic.DongleNumber = oLicClient.GetDisplaySerialNumber()

            Dim bNotExpired As Boolean
            ' In evaluation mode all listed flags equal "not expired", except KTMForForms, which
            ' is forced False. The Legacy_* flags are not set here and keep clsLicenceData50's own
            ' initial values.
            If oLicClient.IsEvaluationMode() Then
                ' Evals will have everything enabled for the life of the eval
                bNotExpired = Not IsExpired(oLicClient)
                lic.Base_5Fields = bNotExpired
                lic.Base_UnlimitedFields = bNotExpired
                lic.Base_OldPageCount = bNotExpired
                lic.Kadmos = bNotExpired
                lic.DocumentSeparation = bNotExpired
                lic.Module_Validation = bNotExpired
                lic.Module_Verification = bNotExpired
                lic.Module_Correction = bNotExpired
                lic.Module_DocumentReview = bNotExpired
                lic.WebModule_Correction = bNotExpired
                lic.WebModule_Validation = bNotExpired
                lic.WebModule_Verification = bNotExpired
                lic.WebModule_DocumentReview = bNotExpired
                lic.ProjectPlanner = bNotExpired
                lic.Loc_Table = bNotExpired
                lic.Loc_Vendor = bNotExpired
                lic.Loc_LineItemMatching = bNotExpired
                lic.Loc_A2iA_Check = bNotExpired
                lic.Loc_A2iA_Field = bNotExpired
                lic.Loc_A2iA_Document = bNotExpired
                lic.Eval_Invoice = bNotExpired
                lic.ArabicOCR = bNotExpired
                lic.KTMForForms = False
                lic.LicType = Galtarix.OEM.clsLicenceData50.eLicType.Demo
                ' VB passes the property through a temporary and writes it back after the call, so
                ' Expires receives the date string or "" for perpetual.
                oLicClient.GetLicenseExpiration(lic.Expires)
            Else
                ' AndAlso short-circuits, so GetVolumeLeft is called only for IDs whose presence
                ' check passed. IDs 526, 535, 561, 520 and 522 are checked for presence alone,
                ' with no volume test.
                Dim o_5Fields As Boolean
                o_5Fields = CheckACFeature(oLicClient, 209) AndAlso _
                      GetVolumeLeft(oLicClient, 209) <> 0
                Dim oUnlimitedPagesClassic As Boolean
                oUnlimitedPagesClassic = CheckACFeature(oLicClient, 210) AndAlso _
                      GetVolumeLeft(oLicClient, 210) <> 0
                Dim o_TableLocalization As Boolean
                o_TableLocalization = CheckACFeature(oLicClient, 525) AndAlso _
                      GetVolumeLeft(oLicClient, 525) <> 0
                Dim oModuleWebDocSep As Boolean
                oModuleWebDocSep = CheckACFeature(oLicClient, 186) AndAlso _
                      GetVolumeLeft(oLicClient, 186) <> 0
                Dim oModule As Boolean
                oModule = CheckACFeature(oLicClient, 526)
                Dim oKadmos As Boolean
                oKadmos = CheckACFeature(oLicClient, 527) AndAlso _
                      GetVolumeLeft(oLicClient, 527) <> 0
                Dim o_A2iA_Check As Boolean
                o_A2iA_Check = CheckACFeature(oLicClient, 199) AndAlso _
                      GetVolumeLeft(oLicClient, 199) <> 0
                Dim o_A2iA_Field As Boolean
                o_A2iA_Field = CheckACFeature(oLicClient, 197) AndAlso _
                      GetVolumeLeft(oLicClient, 197) <> 0
                Dim o_A2i_Document As Boolean
                o_A2i_Document = CheckACFeature(oLicClient, 200) AndAlso _
                      GetVolumeLeft(oLicClient, 200) <> 0
                Dim o_Invoices As Boolean
                o_Invoices = CheckACFeature(oLicClient, 202) AndAlso _
                      GetVolumeLeft(oLicClient, 202) <> 0
                Dim o_LineItemMatching As Boolean
                o_LineItemMatching = CheckACFeature(oLicClient, 203) AndAlso _
                      GetVolumeLeft(oLicClient, 203) <> 0
                Dim oWebModule As Boolean
                oWebModule = CheckACFeature(oLicClient, 535)
                Dim oArabicOCR As Boolean
                oArabicOCR = CheckACFeature(oLicClient, 201) AndAlso _
                      GetVolumeLeft(oLicClient, 201) <> 0
                Dim oKTMForForms As Boolean
                oKTMForForms = CheckACFeature(oLicClient, 561)
                Dim oOldPageCount As Boolean
                oOldPageCount = CheckACFeature(oLicClient, 181) AndAlso _
                      GetVolumeLeft(oLicClient, 181) <> 0
                Dim oLegacy_AutoIndexBase As Boolean
                oLegacy_AutoIndexBase = CheckACFeature(oLicClient, 520)
                Dim oLegacy_UnlimitedFieldsUpgrade As Boolean
                oLegacy_UnlimitedFieldsUpgrade = CheckACFeature(oLicClient, 522)


                lic.Base_5Fields = o_5Fields
                lic.Base_UnlimitedFields = oUnlimitedPagesClassic
                lic.Base_OldPageCount = oOldPageCount
                lic.Legacy_AutoIndexBase = oLegacy_AutoIndexBase
                lic.Legacy_UnlimitedFieldsUpgrade = oLegacy_UnlimitedFieldsUpgrade
                lic.ArabicOCR = oArabicOCR
                lic.DocumentSeparation = oModuleWebDocSep
                lic.Eval_Invoice = o_Invoices
                lic.Kadmos = oKadmos
                lic.Loc_A2iA_Check = o_A2iA_Check
                lic.Loc_A2iA_Document = o_A2i_Document
                lic.Loc_A2iA_Field = o_A2iA_Field
                lic.Loc_LineItemMatching = o_LineItemMatching
                ' Table localization is enabled by either its own ID or the invoice ID. For
                ' example, 525 failing but 202 passing with volume left still sets Loc_Table and
                ' Loc_Vendor.
                lic.Loc_Table = o_TableLocalization Or o_Invoices
                lic.Loc_Vendor = o_Invoices
                ' One check on ID 526 drives all four module flags, and ID 535 drives the four web
                ' module flags below. ID 186 drives both DocumentSeparation and ProjectPlanner.
                lic.Module_Correction = oModule
                lic.Module_DocumentReview = oModule
                lic.Module_Validation = oModule
                lic.Module_Verification = oModule
                lic.ProjectPlanner = oModuleWebDocSep
                lic.WebModule_Correction = oWebModule
                lic.WebModule_DocumentReview = oWebModule
                lic.WebModule_Validation = oWebModule
                lic.WebModule_Verification = oWebModule
                lic.KTMForForms = oKTMForForms
                lic.LicType = Galtarix.OEM.clsLicenceData50.eLicType.Full
            End If
        Catch ex As Exception
            MsgBox(String.Format(m_oResMgr.GetString("lic"), ex.Message), MsgBoxStyle.Exclamation, MsgBoxTitle)
            lic = Nothing
        End Try
        GetLicData = lic
    End Function

    Public Function GetLicDataSAL(ByVal MsgBoxTitle As String) As Galtarix.OEM.clsLicenceData50
        ' Overload that defaults bRetry to True.
        GetLicDataSAL = GetLicDataSAL(MsgBoxTitle, True)
    End Function
    Public Function GetLicDataSAL(ByVal MsgBoxTitle As String, ByVal bRetry As Boolean) As Galtarix.OEM.clsLicenceData50
        'now actually access client library to obtain the available and used counts
        Dim oLicClient As ILicenseProvider
        If m_oTestLicClient Is Nothing Then
            'use the real clsLicenseProvider
            oLicClient = New Galtarix.Licensing.clsSALLicenseProvider
        Else
            'use the fake clsLicenseProvider
            oLicClient = m_oTestLicClient
        End If

        If bRetry = False Then
            oLicClient.Retry = False
        End If

        oLicClient.Init()

        ' The result may be Nothing when GetLicData caught an exception.
        GetLicDataSAL = GetLicData(MsgBoxTitle, bRetry, oLicClient)

        ' A test substitute is skipped here so it stays initialised and usable for later calls.
        If m_oTestLicClient Is Nothing Then
            oLicClient.CleanupLicensing()
            'we only set it to Nothing if it was a real one
            oLicClient = Nothing
        End If

    End Function

    Public Function GetLicDataAC(ByVal MsgBoxTitle As String) As Galtarix.OEM.clsLicenceData50
        GetLicDataAC = GetLicDataAC(MsgBoxTitle, True)
    End Function

    Public Function GetLicDataAC(ByVal MsgBoxTitle As String, ByVal bRetry As Boolean) As Galtarix.OEM.clsLicenceData50

        'now actually access client library to obtain the available and used counts
        Dim oLicClient As ILicenseProvider
        If m_oTestLicClient Is Nothing Then
            'use the real clsLicenseProvider
            oLicClient = New Galtarix.Licensing.clsKCLicenseProvider
        Else
            'use the fake clsLicenseProvider
            oLicClient = m_oTestLicClient
        End If

        If bRetry = False Then
            oLicClient.Retry = False
        End If

        oLicClient.Init()

        GetLicDataAC = GetLicData(MsgBoxTitle, bRetry, oLicClient)

        If m_oTestLicClient Is Nothing Then
            'we only set it to Nothing if it was a real one
            oLicClient.CleanupLicensing()
            oLicClient = Nothing
        End If

    End Function

    Private Function IsExpired(ByVal oLicClient As Galtarix.Licensing.ILicenseProvider) As Boolean
        Dim ExpirationDate As String

        ExpirationDate = ""
        ' A False return counts as not expired, the same as a successful lookup of a perpetual
        ' license.
        If oLicClient.GetLicenseExpiration(ExpirationDate) = True Then
            Dim expiration As Date
            expiration = ExpirationStringToExpirationDate(ExpirationDate)
            ' ExpirationStringToExpirationDate maps "" to MaxValue; any other date is compared
            ' with Now at 23:59:59. A license whose expiry date is today therefore stays valid
            ' until the day ends.
            If expiration = Date.MaxValue Then
                'never expires
                IsExpired = False
            ElseIf expiration >= Now Then
                IsExpired = False
            Else
                'it is expired
                IsExpired = True
            End If
        Else
            'assume nonexpired when exception is thrown
            IsExpired = False
        End If

    End Function

    Private Function ExpirationStringToExpirationDate(ByVal ExpirationDate As String) As Date
        Dim yr As String
        Dim mo As String
        Dim day As String
        Dim d As Date
        ' Only the empty string means "never expires"; any other text must be a year-month-day
        ' string.
        If ExpirationDate = "" Then
            'never expires
            d = Date.MaxValue
        Else
            Dim parts() As String
            ' Assumes exactly year-month-day order. Fewer than three parts throws
            ' IndexOutOfRangeException, and non-numeric parts or an invalid date also throw.
            ' GetLicData's Catch handles those exceptions.
            parts = Split(ExpirationDate, "-")
            day = parts(2)
            mo = parts(1)
            yr = parts(0)
            d = New Date(CInt(yr), CInt(mo), CInt(day), 23, 59, 59)
        End If

        Return d
    End Function

    Private Function CheckACFeature(ByVal oLicCLient As Galtarix.Licensing.ILicenseProvider, ByVal ID As Integer) As Boolean
        ' The challenge argument is always 0. With clsKCLicenseProvider, True means only that the
        ' underlying call did not throw.
        CheckACFeature = oLicCLient.CheckFeatureLicense(ID, 0)
    End Function

    Private Function GetVolumeLeft(ByVal oLicClient As Galtarix.Licensing.ILicenseProvider, ByVal ID As Integer) As Integer
        ' Passing Nothing to the ByRef Integer parameter sends 0 through a temporary, and the used
        ' count written back is discarded. Only the provider's return value is kept.
        GetVolumeLeft = oLicClient.UseVolumeLicense(ID, Nothing)
    End Function

    Public Function RequestStationLicenseKC(ByVal LicenseID As Integer, ByVal bRetry As Boolean, ByVal MsgBoxTitle As String) As Boolean
        ' Each request replaces any provider stored by an earlier request. The new one stays
        ' initialised in the field until ReleaseStationLicenseKC.
        m_LicClientStation = New Galtarix.Licensing.clsKCLicenseProvider
        If bRetry = False Then
            m_LicClientStation.Retry = False
        End If
        m_LicClientStation.Init()
        ' Only the request itself is guarded; an exception from Init propagates to the caller,
        ' with no message box.
        Try
            m_LicClientStation.RequestStationLicense(LicenseID)
        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Exclamation, MsgBoxTitle)
            Return False
        End Try
        Return True
    End Function

    Public Sub ReleaseStationLicenseKC(ByVal LicenseID As Integer, ByVal bRetry As Boolean)
        ' Without a prior request, a fresh provider is created here and Init is not called before
        ' the release.
        If m_LicClientStation Is Nothing Then
            m_LicClientStation = New Galtarix.Licensing.clsKCLicenseProvider
        End If
        If bRetry = False Then
            m_LicClientStation.Retry = False
        End If
        m_LicClientStation.ReleaseStationLicense(LicenseID)
        ' The provider is disposed and the field cleared, so a second release works on another new
        ' provider.
        m_LicClientStation.CleanupLicensing()
        m_LicClientStation = Nothing
    End Sub

End Class
