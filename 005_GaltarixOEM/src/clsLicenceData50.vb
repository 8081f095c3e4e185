''' <summary>
''' Data holder for a decoded license key. It has public Boolean flags per feature group, all False
''' by default, plus the dongle number, expiry text and license type, which Licensing.SetLicense
''' copies. IsFeatureIDLicensed answers for a numeric feature ID by reading these flags.
''' ExpirationDate parses the expiry text and uses MaxValue to mean no expiry. The LICID constants
''' give callers named numeric license IDs.
''' </summary>
Public Class clsLicenceData50


    Public Const LICID_Base5Fields = 209
    Public Const LICID_BaseUnlimitedFields = 210
    Public Const LICID_KTTPageCount = 208
    Public Const LICID_Table = 525
    Public Const LICID_Professional = 186
    Public Const LICID_KeyingModules = 526   ' not needed, since part of base keying modules
    Public Const LICID_AdditionalOCR = 527   ' not needed, since part of base keying modules
    Public Const LICID_CheckRecognition = 199
    Public Const LICID_CusrsiveFieldRecognition = 197
    Public Const LICID_DocumentReader = 200
    Public Const LICID_InvoiceAddOn = 202
    Public Const LICID_LineItemMatching = 203
    Public Const LICID_WebServer = 535
    Public Const LICID_Arabic = 201
    Public Const LICID_KTMForForms = 561

    ' OLD Licences pre 5.1
    Public Const LICID_OLD_PageCount = 181
    Public Const LICID_OLD_AutoIndexBase = 520
    Public Const LICID_OLD_UmlimitedFieldsUpgrade = 522

    ' Base-Features
    Public Base_5Fields As Boolean = False
    Public Base_UnlimitedFields As Boolean = False
    Public Base_OldPageCount As Boolean = False

    ' Legacy
    Public Legacy_AutoIndexBase As Boolean = False
    Public Legacy_UnlimitedFieldsUpgrade As Boolean = False

    ' Locators
    Public Loc_LineItemMatching As Boolean = False
    Public Loc_Vendor As Boolean = False
    Public Loc_Table As Boolean = False
    Public Loc_A2iA_Field As Boolean = False
    Public Loc_A2iA_Check As Boolean = False
    Public Loc_A2iA_Document As Boolean = False

    ' Evaluators
    Public Eval_Invoice As Boolean = False

    ' Module
    Public Module_Validation As Boolean = False
    Public Module_Verification As Boolean = False
    Public Module_DocumentReview As Boolean = False
    Public Module_Correction As Boolean = False

    ' Module (WebDocuments)
    Public WebModule_Validation As Boolean = False
    Public WebModule_Verification As Boolean = False
    Public WebModule_DocumentReview As Boolean = False
    Public WebModule_Correction As Boolean = False

    ' Others
    Public Kadmos As Boolean = False
    Public DocumentSeparation As Boolean = False
    Public ProjectPlanner As Boolean = False
    Public ArabicOCR As Boolean = False
    Public KTMForForms As Boolean = False

    ''' <summary>
    ''' Both strings start as Nothing. Len treats Nothing as zero length, so an unset Expires counts
    ''' as no expiry here and in Licensing.SetLicense.
    ''' </summary>
    Public DongleNumber As String
    Public Expires As String

    Public Enum eLicType
        None = 0
        Demo = 1
        Eval = 2
        Full = 3
        Run = 4
    End Enum
    ''' <summary>
    ''' Defaults to None (0) until assigned.
    ''' </summary>
    Public LicType As eLicType

    ''' <summary>
    ''' Sixteen IDs, 17 to 29 and 36 to 38, are granted by any one of the three base flags. IDs 12,
    ''' 33, 34, 35 and 103 to 106 each follow a single flag. For example, with only
    ''' Base_OldPageCount set, ID 21 returns True, but ID 34 returns False unless Loc_Vendor is set.
    ''' An ID not listed, such as 0 or 30, returns False.
    ''' </summary>
    Public Function IsFeatureIDLicensed(ByVal FeatureID As Integer) As Boolean
        Select Case FeatureID
            Case 12
                Return Loc_Table
            Case 36
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 37
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 17
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 38
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 19
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 20
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 34
                Return Loc_Vendor
            Case 35
                Return Loc_LineItemMatching
            Case 21
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 23
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 24
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 26
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 29
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 103
                Return Loc_A2iA_Field
            Case 104
                Return Loc_A2iA_Check
            Case 105
                Return Loc_A2iA_Document
            Case 22
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 18
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 25
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 27
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 28
                Return (Base_5Fields Or Base_UnlimitedFields Or Base_OldPageCount)
            Case 33
                Return Eval_Invoice
            Case 106  'Support Arabic OCR
                Return ArabicOCR
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Uses DateTime.Parse with the current culture, whereas Licensing splits the text on hyphens
    ''' itself. Text that cannot be parsed returns DateTime.MinValue, which is earlier than any
    ''' current date.
    ''' </summary>
    Public Function ExpirationDate() As DateTime
        ' returns the expiration date for the keycode information

        Try
            ' This test must precede Parse. Parse throws on empty or Nothing text, which would
            ' land in the Catch and give MinValue, the opposite of the intended no-expiry
            ' MaxValue.
            If (Len(Me.Expires) = 0) Then
                Return System.DateTime.MaxValue
            End If

            Return DateTime.Parse(Me.Expires)
        Catch ex As Exception
            Return System.DateTime.MinValue
        End Try
    End Function

End Class
