' Stand-in for the maker's shared helpers (Galtarix.Shared): the viewer interface, registry settings,
' culture, the error dialog and window helpers, with the members the parts call. Not the maker's
' library.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' What a document viewer offers to the main window's View menu.
''' </summary>
Public Interface IDocViewer
    Event DisplayModeChanged(ByVal NewDisplayMode As eDisplayMode)
    Event PageNrChanged(ByVal PageNr As Integer, ByVal AllowPrev As Boolean, ByVal AllowNext As Boolean, ByVal AllowFirst As Boolean, ByVal AllowLast As Boolean)
    Property DisplayMode() As eDisplayMode
    Sub GotoPrevPage()
    Sub GotoNextPage()
    Sub ZoomIn()
    Sub ZoomOut()
    Sub SetBestFit()
    Function GetCurrentPage() As Integer
    Function GetPageCount() As Integer
End Interface

''' <summary>
''' How a viewer highlights the fields. The callers name the same mode in several ways; those names
''' share one value.
''' </summary>
Public Enum eDisplayMode
    NONE = 0
    NoHighlighting = 0
    DisplayModeNone = 0
    [Default] = 0
    TRAINING = 1
    TrainingMode = 1
    DisplayModeEditedField = 1
    UnderLine = 2
    BackColor = 3
    LocatorEdit = 4
End Enum

Public Module modMain
    Public AppTitle As String = ""

    ''' <summary>
    ''' True when some part of the form lies on a screen.
    ''' </summary>
    Public Function IsWindowVisible(ByVal oForm As Form) As Boolean
        For Each oScreen As Screen In Screen.AllScreens
            If oScreen.WorkingArea.IntersectsWith(oForm.Bounds) Then Return True
        Next
        Return False
    End Function
End Module

''' <summary>
''' Per-user settings: value Key of HKEY_CURRENT_USER\Root\Section.
''' </summary>
Public Module Registry
    Public Function GetUserSettings(ByVal sRoot As String, ByVal sSection As String, ByVal sKey As String, ByVal sDefault As String) As String
        Using oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRoot & "\" & sSection)
            If oKey Is Nothing Then Return sDefault
            Return CStr(oKey.GetValue(sKey, sDefault))
        End Using
    End Function

    Public Sub SaveUserSettings(ByVal sRoot As String, ByVal sSection As String, ByVal sKey As String, ByVal sValue As String)
        Using oKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sRoot & "\" & sSection)
            oKey.SetValue(sKey, sValue)
        End Using
    End Sub
End Module

''' <summary>
''' The user interface language, for texts and formats: the culture named by the value "Language"
''' under the given key.
''' </summary>
Public Module Culture
    Private m_oStartCulture As CultureInfo
    Private m_oStartFormats As CultureInfo

    Public Sub InitializeCulture(ByVal sRegKey As String)
        m_oStartCulture = Thread.CurrentThread.CurrentUICulture
        m_oStartFormats = Thread.CurrentThread.CurrentCulture
        Using oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegKey)
            Dim sLanguage As String = If(oKey Is Nothing, "", CStr(oKey.GetValue("Language", "")))
            If sLanguage = "" Then Return
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sLanguage)
            Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(sLanguage)
        End Using
    End Sub

    Public Sub UninitializeCulture()
        If m_oStartCulture Is Nothing Then Return
        Thread.CurrentThread.CurrentUICulture = m_oStartCulture
        Thread.CurrentThread.CurrentCulture = m_oStartFormats
    End Sub

    ''' <summary>
    ''' The explorer bar stand-in has no texts of its own to translate.
    ''' </summary>
    Public Sub LocalizeUltraWinExplorerBar()
    End Sub
End Module

''' <summary>
''' A plain modal error box: the message, then the exception's. With bAllowAbort the user may end
''' the program (Abort) or go on.
''' </summary>
Public Class dlgErrorMessage
    Public Shared Function ShowErrorEx(ByVal oException As Exception, Optional ByVal sTitle As String = "", Optional ByVal sMessage As String = "", Optional ByVal bAllowAbort As Boolean = False) As DialogResult
        Return New dlgErrorMessage().ShowError(oException, sTitle, sMessage, bAllowAbort)
    End Function

    Public Function ShowError(ByVal oException As Exception, ByVal sTitle As String, ByVal sMessage As String, ByVal bAllowAbort As Boolean) As DialogResult
        Dim sText As String = sMessage
        If oException IsNot Nothing Then sText &= If(sText = "", "", vbCrLf) & oException.Message
        Return MessageBox.Show(sText, If(sTitle = "", AppTitle, sTitle), If(bAllowAbort, MessageBoxButtons.AbortRetryIgnore, MessageBoxButtons.OK), MessageBoxIcon.Error)
    End Function
End Class

''' <summary>
''' The language dialog: English and the languages listed under the languages key (a value each,
''' named by its culture, e.g. "de"), the current one chosen. The choice is kept as the value
''' "Language" under the settings key, which Culture.InitializeCulture applies at the next start.
''' The stand-in knows no further language packs, so it shows no link to them.
''' </summary>
Public Class dlgSelectLanguage
    Inherits Form

    Public Sub DisplayLanguageDialog(ByVal oOwner As IWin32Window, ByVal sLanguagesKey As String, ByVal sRegKey As String, ByVal sTitle As String, ByVal sPrivateFolder As String, ByVal bShowLanguageLink As Boolean)
        Dim asNames As New List(Of String) From {"en"}
        Dim sCurrent As String
        Using oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sLanguagesKey)
            If oKey IsNot Nothing Then asNames.AddRange(oKey.GetValueNames().Except(asNames))
        End Using
        Using oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegKey)
            sCurrent = If(oKey Is Nothing, "", CStr(oKey.GetValue("Language", "")))
        End Using
        Dim oList As New ListBox With {.Dock = DockStyle.Fill, .DisplayMember = "NativeName", .DataSource = asNames.Select(Function(s) New CultureInfo(s)).ToList()}
        Dim oButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
        Dim oCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim oOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        oButtons.Controls.AddRange({oCancel, oOK})
        Controls.AddRange({oList, oButtons})
        AcceptButton = oOK
        CancelButton = oCancel
        Text = sTitle
        ClientSize = New Drawing.Size(280, 220)
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        AddHandler Shown, Sub() oList.SelectedIndex = Math.Max(asNames.IndexOf(sCurrent), 0)
        If ShowDialog(oOwner) <> DialogResult.OK Then Return
        Using oKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sRegKey)
            oKey.SetValue("Language", asNames(oList.SelectedIndex))
        End Using
        MessageBox.Show(oOwner, "The language is used from the next start of the program.", sTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
