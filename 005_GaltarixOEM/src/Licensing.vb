' Holds the licensed feature set of a Galtarix program. SetLicense copies feature flags, the
' dongle number and the expiry text from a clsLicenceData50 object into private fields, and the
' read-only properties expose those fields to callers. The expiry is kept both as the raw text and
' as a DateTime parsed from it, and IsExpired checks the parsed value and can warn the user with a
' message box. All user-visible text, including the messages from GetLicenseError, comes from a
' ResourceManager created in the constructor, so New must run before any of it is read. A
' late-bound COM license client is created and released by a private init/deinit pair, and the
' evaluation and serial-number queries need it to exist.
Imports System.Windows.Forms
Imports System.Resources


Public Class Licensing
    ' class for licensing for Galtarix programms

    #Region "Private Variables"
    ' private variables
    Private m_HardwareKey As String    ' hardware key, eg Dongle serial number
    Private m_LicType As clsLicenceData50.eLicType    ' type of keycode license
    ''' <summary>
    ''' Localised label picked in SetLicense from the numeric license type, for display only.
    ''' </summary>
    Private m_LicenseType As String    ' type of keycode license as string
    Private m_ExpirationDate As String    ' expiration date as string
    ''' <summary>
    ''' Until SetLicense runs this holds the default DateTime, which is earlier than Now and is not
    ''' MaxValue, so IsExpired reports True on a fresh instance. After SetLicense, MaxValue marks a
    ''' key with no expiry.
    ''' </summary>
    Private m_dtExpirationDate As DateTime    ' expiration date as datetime
    Private m_Kadmos As Boolean    ' is kadmos free separated page compare activated ?
    Private m_ArabicOCR As Boolean    ' Is Arabic OCR possible
    Private m_ProjectPlanner As Boolean
    Private m_DocumentSeparation As Boolean    ' separation feature active ?
    Private m_ModuleValidation As Boolean
    Private m_ModuleVerification As Boolean
    Private m_ModuleDocumentReview As Boolean
    Private m_ModuleCorrection As Boolean
    Private m_LocTable As Boolean    ' locator table, cell column sum active ?
    Private m_LocA2iAField As Boolean    ' ZoneField
    Private m_LocA2iACheck As Boolean    ' Zonecheck
    Private m_LocA2iADocument As Boolean    ' Zonedocument
    Private m_LocVendor As Boolean    ' locator vendor or class id
    Private m_LocLineItemMatching As Boolean    ' Line item Match
    Private m_EvalInvoice As Boolean    ' Recognition
    Private m_MsgBoxTitle As String    ' messagebox title for error messages and so on.

    Private m_ApplicationType As eApplicationType

    ' D7915 - Begin
    Private m_oLicClient As Object    ' obsolete license client component
    ''' <summary>
    ''' Created in the constructor. Every text property and message reads through it, so none of
    ''' them may be used before New has run.
    ''' </summary>
    Private m_oResMgr As ResourceManager 'Resource manager
    ' D7915 - End
    #End Region

    ''' <summary>
    ''' Each text property looks up its key on every call, so it follows the current UI culture.
    ''' ResourceManager returns Nothing for a key it cannot find.
    ''' </summary>
    Public ReadOnly Property NEVER() As String
        Get
            Return m_oResMgr.GetString("Never")
        End Get
    End Property

    Public ReadOnly Property YES() As String
        Get
            Return m_oResMgr.GetString("Yes")
        End Get
    End Property

    Public ReadOnly Property NO() As String
        Get
            Return m_oResMgr.GetString("No")
        End Get
    End Property

    Public ReadOnly Property UNLIMITED() As String
        Get
            Return m_oResMgr.GetString("Unlimited")
        End Get
    End Property
        Public ReadOnly Property NOLIC() As String
            Get
                Return m_oResMgr.GetString("No Lic")
            End Get
        End Property

        Public ReadOnly Property HardwareKey() As String
            Get
                Return m_HardwareKey
            End Get
        End Property

        Public ReadOnly Property AscentLicType() As clsLicenceData50.eLicType
            Get
                Return m_LicType
            End Get
        End Property

        Public ReadOnly Property LicenseType() As String
            Get
                Return m_LicenseType
            End Get
        End Property

        Public ReadOnly Property ExpirationDate() As String
            Get
                Return m_ExpirationDate
            End Get
        End Property

        ''' <summary>
        ''' Parsed form of ExpirationDate. It is DateTime.MaxValue when the key carries no expiry
        ''' text.
        ''' </summary>
        Public ReadOnly Property ExpirationDate2() As DateTime
            Get
                Return m_dtExpirationDate
            End Get
        End Property

        Public ReadOnly Property Kadmos() As Boolean
            Get
                Return m_Kadmos
            End Get
        End Property

        Public ReadOnly Property ArabicOCR() As Boolean
            Get
                Return m_ArabicOCR
            End Get
        End Property

        Public ReadOnly Property DocumentSeparation() As Boolean
            Get
                Return m_DocumentSeparation
            End Get
        End Property

        Public ReadOnly Property ProjectPlanner() As Boolean
            Get
                Return m_ProjectPlanner
            End Get
        End Property

        Public ReadOnly Property LocatorTable() As Boolean
            Get
                Return m_LocTable
            End Get
        End Property

        ' D7829: New - First Version of Licensing for the new Acuity Locators (Addon)
        Public ReadOnly Property LocatorA2iAZoneField() As Boolean
            Get
                Return m_LocA2iAField
            End Get
        End Property

        Public ReadOnly Property LocatorA2iAZoneCheck() As Boolean
            Get
                Return m_LocA2iACheck
            End Get
        End Property

        Public ReadOnly Property LocatorA2iAZoneDocument() As Boolean
            Get
                Return m_LocA2iADocument
            End Get
        End Property

        ' end D7829

        Public ReadOnly Property LocatorVendor() As Boolean
            Get
                Return m_LocVendor
            End Get
        End Property

        Public ReadOnly Property LocatorLineItemMatching() As Boolean
            Get
                Return m_LocLineItemMatching
            End Get
        End Property

        Public ReadOnly Property EvaluatorInvoice() As Boolean
            Get
                Return m_EvalInvoice
            End Get
        End Property

        Public ReadOnly Property ModuleValidation() As Boolean
            Get
                Return m_ModuleValidation
            End Get
        End Property

        Public ReadOnly Property ModuleCorrection() As Boolean
            Get
                Return m_ModuleCorrection
            End Get
        End Property

        Public ReadOnly Property ModuleDocumentReview() As Boolean
            Get
                Return m_ModuleDocumentReview
            End Get
        End Property

        Public ReadOnly Property ModuleVerification() As Boolean
            Get
                Return m_ModuleVerification
            End Get
        End Property

        ' D7915
        Public Sub New(ByVal ApplicationType As eApplicationType, ByVal sMsgBoxTitle As String)
            ' Load the resource file
            m_oResMgr = New System.Resources.ResourceManager("Galtarix.OEM.clsLicensing_lng", GetType(Licensing).Module.Assembly)

            m_MsgBoxTitle = sMsgBoxTitle
            m_ApplicationType = ApplicationType
        End Sub

        Public Enum eApplicationType
            Production = 0
            Configuration = 1
            Validation = 2
            Correction = 3
        End Enum

        Public Enum LicenseError
            ImageLic = 0
            XDocLic = 1
            FRLic = 2
            ProjectLic = 3
            ColorProcLic = 4
            RecSearchLic = 5
            PageRecogLic = 6
            ZoneRecogLic = 7
        End Enum

        ''' <summary>
        ''' Maps each LicenseError member to the resource key "Error" plus the member name; for
        ''' example, FRLic reads "ErrorFRLic". An integer cast to LicenseError outside 0 to 7 falls
        ''' to Case Else and yields an empty string.
        ''' </summary>
        Public Function GetLicenseError(ByVal eLicenseError As LicenseError) As String
            Select Case eLicenseError
                Case LicenseError.ColorProcLic
                    Return m_oResMgr.GetString("ErrorColorProcLic")
                Case LicenseError.FRLic
                    Return m_oResMgr.GetString("ErrorFRLic")
                Case LicenseError.ImageLic
                    Return m_oResMgr.GetString("ErrorImageLic")
                Case LicenseError.ProjectLic
                    Return m_oResMgr.GetString("ErrorProjectLic")
                Case LicenseError.XDocLic
                    Return m_oResMgr.GetString("ErrorXDocLic")
                Case LicenseError.RecSearchLic
                    Return m_oResMgr.GetString("ErrorRecSearchLic")
                Case LicenseError.PageRecogLic
                    Return m_oResMgr.GetString("ErrorPageRecogLic")
                Case LicenseError.ZoneRecogLic
                    Return m_oResMgr.GetString("ErrorZoneRecogLic")
                Case Else
                    Return ""
            End Select
        End Function

#Region "Private Methods"
        ''' <summary>
        ''' Uses late binding through CreateObject, so the ProgID must be registered on the machine
        ''' or the call throws. This must succeed before IsEvalKey or GetAscentHardwareKey, which
        ''' both throw while no client exists.
        ''' </summary>
        Private Sub InitLicClnt()
            'create instance of old license client com
            m_oLicClient = CreateObject("ACLicClnt.LicClientConnection")
            Call m_oLicClient.Init()
        End Sub

        Private Sub DeInitLicClnt()
            'dispose and set nothing
            Call m_oLicClient.ClientDispose()
            ' Clearing the field makes the query methods throw their localised error instead of
            ' calling a released client.
            m_oLicClient = Nothing
        End Sub

        Private Function IsEvalKey() As Boolean
            'check if licence client ist demokey
            If m_oLicClient Is Nothing Then
                Throw New Exception(m_oResMgr.GetString("ErrorNoValidLicenseClient"))
            End If
            If m_oLicClient.IsEvaluationMode Then Return True
            Return False
        End Function

        Private Function GetAscentHardwareKey() As String
            If m_oLicClient Is Nothing Then
                Throw New Exception(m_oResMgr.GetString("ErrorNoValidLicenseClient"))
            End If

            ' get display ascent serial number through licence client com
            Return m_oLicClient.GetDisplayAscentSerialNumber
        End Function

        ''' <summary>
        ''' The MaxValue check comes first, so a key without expiry text never counts as expired.
        ''' Otherwise the stored date is compared with the local clock.
        ''' </summary>
        Private Function IsLicenseExpired() As Boolean
            ' returns true if the licence is expired, false otherwise
            If m_dtExpirationDate = DateTime.MaxValue Then Return False
            If (m_dtExpirationDate < Now) Then Return True
            Return False
        End Function

        Private Function ExpirationStringToExpirationDate() As DateTime
            ' converts the string m_ExpirationDate to a valid DateTime object
            If m_ExpirationDate = "" Then Return DateTime.MaxValue

            Dim Day As String
            Dim Month As String
            Dim Year As String

            ' seperate day, month and year
            Dim arr() As String
            ' Expects year, month and day joined by hyphens. The three parts land in arr(0),
            ' arr(1) and arr(2) and convert implicitly to Integer. Text with fewer than three
            ' parts, or with non-numeric parts, throws instead of returning a value.
            arr = Split(m_ExpirationDate, "-")
            Day = arr(2)
            Month = arr(1)
            Year = arr(0)

            ' create a DateTime Object
            Return New DateTime(Year, Month, Day, 23, 59, 59)
        End Function

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' bSilent only controls the dialog; the returned value is the same either way. A
        ''' non-silent call on an expired licence shows a modal box and blocks until the user
        ''' presses OK.
        ''' </summary>
        Public Function IsExpired(ByVal bSilent As Boolean) As Boolean
            Dim bExpired As Boolean
            bExpired = IsLicenseExpired()

            If (Not bSilent) And bExpired Then
                ' The resource text is a format string whose {0} receives the expiry in the
                ' current culture's short date form.
                MessageBox.Show(String.Format(m_oResMgr.GetString("ErrorLicenseExpired"), m_dtExpirationDate.ToShortDateString()), _
                                m_MsgBoxTitle, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If

            Return bExpired
        End Function

        ''' <summary>
        ''' Call this after New and before reading any feature property. Each call overwrites the
        ''' flags, dongle number and expiry from LD, so a later key replaces an earlier one.
        ''' </summary>
        Public Sub SetLicense(ByVal LD As clsLicenceData50)
            ' set values from clsLicenceData50
            Dim strExpires As String

            ' Len returns 0 for Nothing as well as for "", so a missing Expires is normalised to
            ' "" before parsing.
            If Len(LD.Expires) = 0 Then
                strExpires = ""
            Else
                strExpires = LD.Expires
            End If

            m_HardwareKey = LD.DongleNumber
            m_ExpirationDate = strExpires
            ' Must follow the assignment of m_ExpirationDate, because the parser reads that field
            ' rather than taking a parameter.
            m_dtExpirationDate = ExpirationStringToExpirationDate()
            m_Kadmos = LD.Kadmos
            m_ArabicOCR = LD.ArabicOCR
            m_DocumentSeparation = LD.DocumentSeparation
            m_ProjectPlanner = LD.ProjectPlanner
            m_LocTable = LD.Loc_Table
            m_LocA2iAField = LD.Loc_A2iA_Field
            m_LocA2iACheck = LD.Loc_A2iA_Check
            m_LocA2iADocument = LD.Loc_A2iA_Document
            m_LocVendor = LD.Loc_Vendor
            m_LocLineItemMatching = LD.Loc_LineItemMatching
            m_EvalInvoice = LD.Eval_Invoice
            m_ModuleValidation = LD.Module_Validation
            m_ModuleVerification = LD.Module_Verification
            m_ModuleCorrection = LD.Module_Correction
            m_ModuleDocumentReview = LD.Module_DocumentReview
            m_LicType = LD.LicType
            ' The label is chosen from the same value stored in m_LicType. For example, Eval maps
            ' to the "Demo" resource text and Full to "Permanent".
            Select Case LD.LicType
                Case clsLicenceData50.eLicType.Eval
                    m_LicenseType = m_oResMgr.GetString("Demo")
                Case clsLicenceData50.eLicType.Full
                    m_LicenseType = m_oResMgr.GetString("Permanent")
                Case clsLicenceData50.eLicType.None
                    m_LicenseType = m_oResMgr.GetString("No Lic")
            End Select
        End Sub

#End Region

End Class
