Imports Galtarix.Shared

Public Module modMain
  ''' <summary>
  ''' The base name must match the embedded modMain_lng resource in this assembly, or string lookups
  ''' fail at run time.
  ''' </summary>
  Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.KBAdmin.modMain_lng", GetType(modMain).Module.Assembly)
  Friend pfrmMain As frmMain

  Public oSplash As Object

  Public Enum eDocumentType
    TrainDocument = 0 'should overwrite online learning
    TestDocument = 1 'should overwrite test documents
    TemplateDocument = 2 'only quality values are delivered
    Unknown = 3
  End Enum

  Public Enum eDocumentSource
    None = 0
    OnlineLearning = 2
    Testing = 3
  End Enum

  Friend Const ROOTNAME_SPACE As String = "Galtarix.KBAdmin"

#Region " Registry constants "
  Public Const REG_ROOT As String = "SOFTWARE\Galtarix\Transformation\4.0\KBAdmin"
  Public Const REG_SEC_SETTINGS As String = "Settings"
  Public Const REG_SEC_JOB As String = "Job"
  Public Const REG_SEC_SCRIPT As String = "Script"
  Public Const REG_SEC_FILTEROPTIONS As String = "FilterOptions"
  Public Const REG_SEC_KNOWLEDGE As String = "Knowledge"
  Public Const REG_SEC_TESTING As String = "Testing"
  Public Const REG_SEC_PROJECTOPTIONS As String = "ProjectOptions"
  Public Const REG_SEC_MAIN As String = "Main"
  Public Const REG_SEC_TRAINING As String = "Training"

  Public Const REG_KEY_RECENTPROJECT As String = "RecentProject"
#End Region

  Public Const REF_SETTINGS_FILE As String = "RefSettings.xml"

  Public Const TRAINING_EXCLUDE_FILE As String = "TrainingExclude.lck"

  Public m_IOEM As Galtarix.OEM.IOEM_KBAdministration

  Friend m_sPrivateFolder As String = ""

  'this variable is used to determine if application is in closing mode.
  'This is required as when application is closing, any validation/update operations triggered by 
  'control events like 'Leave' or 'Lostfocus' etc. needs to be skipped else during closing application, when control loses focus then 
  'validation/update events/functions gets triggered and update the cascade objects. 
  '	added code as part of Ticket 04424(case 24108)
  Friend g_ClosingApplication As Boolean = False

  Private m_AscentExePath As String = ""

  Public m_oExtrTrainClass As Galtarix.Cascade.Project.CscClass

  'Enh#1929
  Public sINVOICE_BASECLASS As String = ""

  Class CustomExceptionHandler

    ''' <summary>
    ''' This handles unhandled exceptions on the UI thread. If the error dialog itself throws, a
    ''' plain message box is shown and the Finally block closes the application, even if that
    ''' message box fails too.
    ''' </summary>
    Public Sub OnThreadException(ByVal sender As Object, ByVal t As System.Threading.ThreadExceptionEventArgs)

      ' Cancel is the default, so the application closes only when the dialog returns Abort. Any
      ' other answer keeps it running.
      Dim MyDialogResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Dim fError As New dlgErrorMessage

      Try
        MyDialogResult = fError.ShowError(t.Exception, "", "", True)
      Catch
        Try
          ' The button pressed here is ignored, because the Finally block always exits.
          System.Windows.Forms.MessageBox.Show("Fatal Error", "Fatal Error", MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Stop)
        Finally
          System.Windows.Forms.Application.Exit()
        End Try

      End Try

      If MyDialogResult = DialogResult.Abort Then
        System.Windows.Forms.Application.Exit()
      End If

    End Sub

  End Class

End Module
