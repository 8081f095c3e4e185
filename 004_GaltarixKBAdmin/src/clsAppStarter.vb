' Main starts the program and keeps it alive until the main form closes. It sets up culture,
' registers a UI-thread exception handler, and checks that the OEM product library sits next to
' the executable. It then builds the OEM interface in modMain.m_IOEM, assigns it a Run licence and
' initializes licensing. Each check that fails shows a localized message and returns before any
' form exists. Otherwise it shows the splash, creates the hidden main form, hands it the command
' line as a project file and runs the message loop, then clears shared state and culture.
Option Strict On
Option Explicit On

Imports System.Resources
Imports System.Reflection
Imports Galtarix.Cascade.XDoc
Imports Galtarix.ProjectExtension
Imports Galtarix.Shared
Imports System.IO

Public Class clsAppStarter

	''' <summary>
	''' Localized message texts come from this assembly's clsAppStarter_lng resources; every error
	''' box in Main reads its text here.
	''' </summary>
	Private Shared m_oResMgr As ResourceManager = New ResourceManager("Galtarix.KBAdmin.clsAppStarter_lng", GetType(clsAppStarter).Module.Assembly)

    <STAThread()> _
    Public Shared Sub Main()
        Dim sPath As String
        Dim sAppPath As String
        Dim oLic As OEM.clsLicenceData50
        Dim oOEMInfo As OEM.OEMInfo
        Dim exHandler As modMain.CustomExceptionHandler

        Try
            Try
                ' A failed culture setup is only reported, so startup continues with whatever
                ' culture is current.
                Culture.InitializeCulture("SOFTWARE\Galtarix\Transformation\4.0")
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            exHandler = New modMain.CustomExceptionHandler
            ' Exceptions thrown on the UI thread inside Application.Run go to this handler rather
            ' than to the catch blocks in this method.
            AddHandler System.Windows.Forms.Application.ThreadException, AddressOf exHandler.OnThreadException

            sAppPath = System.Reflection.Assembly.GetExecutingAssembly.Location

            sPath = Path.GetDirectoryName(sAppPath)

            ' The OEM resources loaded below depend on this library, so a missing file ends
            ' startup with a message naming the library and the folder.
            If Not File.Exists(sPath & "\Galtarix.OEM.Product.dll") Then
                MessageBox.Show(String.Format(m_oResMgr.GetString("ErrorGaltarixOEMProductDllMissing"), "Galtarix.OEM.Product", sPath), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            oOEMInfo = New OEM.OEMInfo

            Try
                ' Both an exception here and a Nothing result stop startup, because every later
                ' step reads modMain.m_IOEM.
                modMain.m_IOEM = oOEMInfo.InitKBAdministrationResources(sPath, sPath)
            Catch ex As Exception
                MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplication") & vbCrLf & "(" & ex.Message & ")", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            If modMain.m_IOEM Is Nothing Then
                MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplicationOEM"), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            oLic = New OEM.clsLicenceData50

            oLic.LicType = OEM.clsLicenceData50.eLicType.Run
            ' The licence type must be Run and set on the OEM object before
            ' InitComponent_Licensing runs.
            modMain.m_IOEM.License.SetLicense(oLic)

            If Not modLicensing.InitComponent_Licensing() Then
                MessageBox.Show(m_oResMgr.GetString("ErrorStartingApplication"), modMain.m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' show the splash-screen
            modMain.m_IOEM.ShowSplash(FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart & "." & _
                              FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart)

			' Pumps pending messages so the splash can paint before the main form is constructed.
			System.Windows.Forms.Application.DoEvents()

            modMain.pfrmMain = New frmMain()

            Galtarix.Shared.modMain.AppTitle = modMain.m_IOEM.MsgBoxTitle

            modMain.pfrmMain.Visible = False

            Dim sCmd As String = Command()
            ' The whole command line, with quotes removed, becomes one filename, so "C:\a b\x.prj"
            ' becomes C:\a b\x.prj; an empty line leaves ProjectFilename unset.
            sCmd = Replace(sCmd, """", "")
            If Len(sCmd) > 0 Then
                modMain.pfrmMain.ProjectFilename = sCmd
            End If

            Try
                System.Windows.Forms.Application.Run(modMain.pfrmMain)
			Catch ex As Exception
				' Errors raised while the application is shutting down are suppressed rather than
				' shown.
				If Not modMain.g_ClosingApplication Then
					dlgErrorMessage.ShowErrorEx(ex, "", "", False)
				End If
			End Try

			' Releasing the form and collecting before UninitializeCulture lets objects tied to
			' the form be freed while the culture setup still exists.
			modMain.pfrmMain = Nothing
			GC.Collect()
			Culture.UninitializeCulture()
		Catch ex As Exception
			' Catches any unexpected failure in the startup steps above and reports it with the
			' generic startup text.
			dlgErrorMessage.ShowErrorEx(ex, "", m_oResMgr.GetString("ErrorStartingApplication") & vbLf, False)
        End Try
    End Sub
End Class
