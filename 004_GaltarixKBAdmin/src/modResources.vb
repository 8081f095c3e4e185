' Supplies localized user-facing texts from the modResources_lng resources, together with the
' enums and keys that select them. GetLicenseError and GetStatisticFieldLocalized map an enum
' value to a resource key and return an empty string for values they do not handle.
' AskForCloseDialog asks the user whether to save pending changes.
Imports System.Windows.Forms
Public Module modResources

  ''' <summary>
  ''' Resources are looked up in this module's own assembly; GetString returns Nothing, not an empty
  ''' string, for a key that is missing.
  ''' </summary>
  Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.KBAdmin.modResources_lng", GetType(modResources).Assembly)

#Region " Enums "

  Public Enum LicenseError
    ImageLic = 0
    XDocLic = 1
    FRLic = 2
    PageRecogLic = 3
    ZoneRecogLic = 4
    ProjectLic = 5
    ColorProcLic = 6
  End Enum

#End Region

#Region " Variables "
#End Region

    Public Enum StatFieldType
        Suppliername
        Total
        TotalCurrency
        InvoiceDate
        ''' <summary>
        ''' Has no resource key, so GetStatisticFieldLocalized returns an empty string for it.
        ''' </summary>
        Empty 'for empty dragging rows
    End Enum

    ''' <summary>
    ''' These strings serve as the resource keys read by GetStatisticFieldLocalized.
    ''' </summary>
    Public Const STATFIELD_SUPPLIERNAME As String = "SupplierName"
    Public Const STATFIELD_TOTAL As String = "Total"
    Public Const STATFIELD_TOTALCURRENCY As String = "TotalCurrency"
    Public Const STATFIELD_INVOICEDATE As String = "InvoiceDate"

    Public Function GetStatisticFieldLocalized(ByVal eStatFieldType As StatFieldType) As String

        Select Case eStatFieldType
            Case StatFieldType.InvoiceDate
                Return m_oResMgr.GetString(STATFIELD_INVOICEDATE)
            Case StatFieldType.Suppliername
                Return m_oResMgr.GetString(STATFIELD_SUPPLIERNAME)
            Case StatFieldType.Total
                Return m_oResMgr.GetString(STATFIELD_TOTAL)
            Case StatFieldType.TotalCurrency
                Return m_oResMgr.GetString(STATFIELD_TOTALCURRENCY)
            Case Else
                Return ("")
        End Select

    End Function

#Region " Constants "
#End Region

#Region " Help ids "

    Public Const DLGFILTEROPTIONS_HID As Integer = 16

#End Region

#Region " Messages "

  ''-----------------------------------
  ''-----------------------------------
  Public Function GetLicenseError(ByVal eLicenseError As LicenseError) As String
    ' Each member reads the key Error followed by its own name, e.g. FRLic reads ErrorFRLic.
    Select Case eLicenseError
      Case LicenseError.ColorProcLic
        Return (m_oResMgr.GetString("ErrorColorProcLic"))
      Case LicenseError.FRLic
        Return (m_oResMgr.GetString("ErrorFRLic"))
      Case LicenseError.ImageLic
        Return (m_oResMgr.GetString("ErrorImageLic"))
      Case LicenseError.ProjectLic
        Return (m_oResMgr.GetString("ErrorProjectLic"))
      Case LicenseError.XDocLic
        Return (m_oResMgr.GetString("ErrorXDocLic"))
      Case LicenseError.PageRecogLic
        Return (m_oResMgr.GetString("ErrorPageRecogLic"))
      Case LicenseError.ZoneRecogLic
        Return (m_oResMgr.GetString("ErrorZoneRecogLic"))
      Case Else
        Return ("")
    End Select
  End Function

  ''-----------------------------------
  ''-----------------------------------
  Public Function GetNever() As String
    Return (m_oResMgr.GetString("never"))
  End Function

  ''-----------------------------------
  ''-----------------------------------
  Public Function AskForCloseDialog(ByVal bModified As Boolean, _
                                    ByVal sMsgBoxTitle As String, _
                                    ByRef bSaveChanges As Boolean) As Boolean
    Dim MyDialogResult As System.Windows.Forms.DialogResult

    ' Returns True on Cancel, and on Yes after setting bSaveChanges. bSaveChanges is only ever set
    ' to True here, so the caller must initialize it. An unmodified document returns False without
    ' asking. On No, control passes the remaining checks and reaches End Function, so the default
    ' False is returned and bSaveChanges is left unchanged.
    If bModified Then
      MyDialogResult = MsgBox(m_oResMgr.GetString("AskForSave"), MsgBoxStyle.YesNoCancel, sMsgBoxTitle)

      If MyDialogResult = System.Windows.Forms.DialogResult.Cancel Then
        Return (True)
      End If

      If MyDialogResult = System.Windows.Forms.DialogResult.No Then
        bModified = False
      End If

      If MyDialogResult = System.Windows.Forms.DialogResult.Yes Then
        bSaveChanges = True
        Return (True)
      End If

    Else
      Return (False)
    End If
  End Function

#End Region

End Module
