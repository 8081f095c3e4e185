Imports System.IO
Imports System.Resources
Imports System.Reflection
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Module modHelp
    ''' <summary>
    ''' HtmlHelpA is the ANSI entry point, so the file path is marshaled as ANSI text.
    ''' </summary>
    Private Declare Function HtmlHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByVal dwData As Long) As Integer
    Private Const HH_DISPLAY_TOPIC As Integer = &H0
    Private Const HH_HELP_CONTEXT As Integer = &HF

    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.Licensing.modHelp_lng", GetType(modHelp).Module.Assembly)
    ''' <summary>
    ''' Shared cache for the whole process. Once set, HelpFileName returns it whatever sAppName is
    ''' passed.
    ''' </summary>
    Private m_HelpFilePath As String

    ''' <summary>
    ''' A context ID of 0 opens the default topic. A failed context lookup falls back to the default
    ''' topic. Exceptions from HtmlHelp are swallowed and nLRet stays 0. An empty path or a 0 result
    ''' leads to the browse prompt.
    ''' </summary>
    Public Sub ShowHelp(ByVal _
    lhWnd As Integer, ByVal _
    lHelpID As Long, ByVal _
    sMsgBoxTitle As String, ByVal _
    sHelpfile As String)

        Dim nLRet As Integer

        Dim lLastSlash As Integer
        Dim sDir As String
        'Change this so that there is no need to specify the help file in each
        'product that uses the SALicclnt.
        Dim sFile As String

        sDir = Nothing

        sFile = sHelpfile

        ' With no backslash, LastIndexOf gives -1 and sFile is the whole string. "C:\App\Tool.chm"
        ' gives "Tool.chm".
        lLastSlash = sHelpfile.LastIndexOf("\")
        sFile = sHelpfile.Substring(lLastSlash + 1)

        'initiate the help file
        If sHelpfile.Length > 0 Then
            'opens the help file with the specified context
            Try
                If lHelpID = 0 Then
                    nLRet = HtmlHelp(lhWnd, sHelpfile & Microsoft.VisualBasic.ChrW(0), HH_DISPLAY_TOPIC, 0)
                Else
                    nLRet = HtmlHelp(lhWnd, sHelpfile & Microsoft.VisualBasic.ChrW(0), HH_HELP_CONTEXT, lHelpID)
                    ' HtmlHelp returns the help window handle, or 0 on failure.
                    If nLRet = 0 Then
                        nLRet = HtmlHelp(lhWnd, sHelpfile & Microsoft.VisualBasic.ChrW(0), HH_DISPLAY_TOPIC, 0)
                    End If
                End If

            Catch ex As Exception

            End Try
        Else
            nLRet = 0
        End If

        If nLRet = 0 Then 'can't find the file or never open it before
            Dim sMsg As String
            Dim res As DialogResult

            If sHelpfile.Length > 0 Then
                sMsg = String.Format(m_oResMgr.GetString("Cannot find file"), sHelpfile)
            Else
                sMsg = String.Format(m_oResMgr.GetString("Cannot find file"), sFile)
            End If

            res = MessageBox.Show(sMsg, sMsgBoxTitle, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If res = DialogResult.Yes Then
                'asks the user to specify the location of the help file
                Dim ofDlg As OpenFileDialog
                ofDlg = New OpenFileDialog
                ofDlg.Filter = String.Format("{0} (*.chm)|*.chm", m_oResMgr.GetString("Help Files"))
                ' Nothing here leaves the dialog at its default start folder.
                ofDlg.InitialDirectory = sDir
                ofDlg.FileName = sHelpfile

                If ofDlg.ShowDialog() = DialogResult.OK Then
                    nLRet = HtmlHelp(lhWnd, ofDlg.FileName & Microsoft.VisualBasic.ChrW(0), HH_DISPLAY_TOPIC, 0)

                    If nLRet = 0 Then
                        MessageBox.Show(String.Format(m_oResMgr.GetString("Invalid help file"), ofDlg.FileName), _
                        sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Search order is the private folder and then the assembly folder. Each is tried with the full
    ''' culture name, then the short name, then no culture folder.
    ''' </summary>
    Public Sub ShowHelp(ByVal lhWnd As Integer, ByVal lHelpID As Long, ByVal oExecutingAssembly As Assembly, _
                        ByVal sMsgBoxTitle As String, ByVal sPrivateFolder As String)
        Dim sHelpFile As String = ""
        Dim sPath As String
        Dim sDirectory As String
        Dim sFileName As String
        Dim sCurrentCulture As String
        Dim sShortCultureName As String
        Dim sHelpFileName As String

        sPath = oExecutingAssembly.Location
        ' An empty Location throws ArgumentException. "C:\Apps\Tool.dll" gives "C:\Apps" and "Tool.dll".
        sDirectory = Path.GetDirectoryName(sPath)
        sFileName = Path.GetFileName(sPath)
        sHelpFileName = HelpFileName(sFileName)

        'Get the current culture and remove any country code.
        'Because we will not use the country code for the folder structure.
        sCurrentCulture = Thread.CurrentThread.CurrentCulture.Name
        ' "de-DE" gives "de" and "sr-Latn-RS" gives "sr-Latn". A name without a hyphen is kept
        ' whole.
        If (sCurrentCulture.LastIndexOf("-") > 0) Then
            sShortCultureName = sCurrentCulture.Substring(0, sCurrentCulture.LastIndexOf("-"))
        Else
            sShortCultureName = sCurrentCulture
        End If

        'First: Check private directory and check directory with culture name.
        'Of course only if the configuration file property is set. Is is null when opened
        'directly in VS.NET.
        If Not (AppDomain.CurrentDomain.SetupInformation.ConfigurationFile Is Nothing) Then
            If (AppDomain.CurrentDomain.SetupInformation.ConfigurationFile.Length > 0) Then
                sHelpFile = sDirectory & "\" & sPrivateFolder & "\" & sCurrentCulture & "\" & sHelpFileName
                If (File.Exists(sHelpFile) = False) Then
                    'File does not exists with full culture name. 
                    'Check directory with short culture name.
                    sHelpFile = sDirectory & "\" & sPrivateFolder & "\" & sShortCultureName & "\" & sHelpFileName
                    If (File.Exists(sHelpFile) = False) Then
                        'File does not exist in private directory.
                        'Check private directory without culture name.
                        sHelpFile = sDirectory & "\" & sPrivateFolder & "\" & sHelpFileName
                        If (File.Exists(sHelpFile) = False) Then
                            'File does not exists in private directory at all.
                            'Force to check global directories.
                            sHelpFile = Nothing
                        End If
                    End If
                End If
            End If
        End If

        'Second: Check common directory with and without country names.
        If (sHelpFile Is Nothing) Then
            sHelpFile = sDirectory & "\" & sCurrentCulture & "\" & sHelpFileName
            If (File.Exists(sHelpFile) = False) Then
                'File does not exists with full culture name. 
                'Check directory with short culture name.
                sHelpFile = sDirectory & "\" & sShortCultureName & "\" & sHelpFileName
                If (File.Exists(sHelpFile) = False) Then
                    'File does not exist in culture directory.
                    'Check common directory without culture name.
                    sHelpFile = sDirectory & "\" & sHelpFileName
                    If (File.Exists(sHelpFile) = False) Then
                        'File does not exists in common directory without culture directory.
                        'Force to show online help.
                        HelpFileName(sFileName) = Nothing
                    End If
                End If
            End If
        End If
        ShowHelp(lhWnd, lHelpID, sMsgBoxTitle, sHelpFile)
    End Sub

    Public Property HelpFileName(ByVal sAppName As String) As String
        Get
            If m_HelpFilePath Is Nothing OrElse m_HelpFilePath.Length = 0 Then
                ' Replaces the last three characters, so "Tool.exe" gives "Tool.chm". A name
                ' shorter than three characters throws ArgumentOutOfRangeException.
                m_HelpFilePath = sAppName.Remove(sAppName.Length - 3, 3) & "chm"
            End If
            Return m_HelpFilePath
        End Get
        Set(ByVal Value As String)
            m_HelpFilePath = Value
        End Set
    End Property
End Module
