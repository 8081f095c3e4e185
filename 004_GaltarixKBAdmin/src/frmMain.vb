' The main window of the admin program: a form that hosts toolbar dock areas, an explorer bar with
' container panels, a document editor and several folder and set controls, and that implements
' IApplication and ITrainingDialog. The constructor builds the designer controls, turns on
' transparent painting, and stores itself in modMain.oIApplication so that other code can reach
' the form through that interface. The fields hold the open project, the dialogs and viewers whose
' events the form handles, and the recent-project lists. Dispose releases the designer's component
' container before the base form cleans up.
#Region "Imports"
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.ImageClassifier
Imports Galtarix.ProjectExtension
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinExplorerBar
Imports Galtarix.Shared
Imports Galtarix.Memphis.Forms
Imports Infragistics.Win
Imports System.IO
Imports Galtarix.Cascade
#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.ProjectExtension.IApplication, Galtarix.ProjectExtension.ITrainingDialog

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Four dock areas, one per form edge, where UltraToolbarsManager1 places its toolbars.
    ''' </summary>
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars. _
        UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars. _
        UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars. _
        UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars. _
        UltraToolbarsDockArea

    Friend WithEvents CtlDocEditor1 As Galtarix.ProjectExtension.ctlDocEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmMain_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents StatusBar1 As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel_Right As System.Windows.Forms.Panel
    Friend WithEvents labelSystemColor As System.Windows.Forms.Label
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents CtlDocTrainingExBarCtrl1 As ctlDocTrainingExBarCtrl
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ImageListSmall As System.Windows.Forms.ImageList
    Friend WithEvents lblCtrlBorder As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Panel_CtrlBG As System.Windows.Forms.Panel
    Friend WithEvents CtlTrainsetFolder1 As ctlTrainsetFolder
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents CtlKnowledgeBaseDef1 As ctlKnowledgeBaseDef
    Friend WithEvents CtlKnowledgeBaseExBarCtrl1 As ctlKnowledgeBaseExBarCtrl
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents CtlReferenceSet1 As ctlReferenceSet
    Friend WithEvents CtlReferenceSetExBarCtrl1 As ctlReferenceSetExBarCtrl
#End Region

#Region "Constants..."
    ''' <summary>
    ''' Localized strings are looked up under this base name in the same assembly that defines
    ''' frmMain.
    ''' </summary>
    Private m_oResMgr As Resources.ResourceManager = New Resources.ResourceManager("Galtarix.KBAdmin.frmMain_lng", GetType(frmMain).Module.Assembly)
    Private m_bDuringFormLoad As Boolean = True
    Private m_bHaveInitialized As Boolean = False
    Private Const lCONTEXTID As Integer = 1
#End Region

#Region "Variable..."
    Private m_oCurrentControl As Control
    Private m_eDisplayMode As eMainDisplayMode = eMainDisplayMode.ModeStatistic
    ''' <summary>
    ''' Because this field is WithEvents, assigning a new project detaches the form's handlers from
    ''' the old object and attaches them to the new one. Assigning Nothing simply drops the
    ''' handlers.
    ''' </summary>
    Private WithEvents m_oProject As CscProject
    Private m_bIsProjectLoaded As Boolean = False
    Private m_oProjectExt As New ProjectExt()
    Private m_sTrainBasePath As String
    ''' <summary>
    ''' In VB, field initializers run right after MyBase.New(), so this object and m_oProjectExt
    ''' already exist when InitializeComponent runs in the constructor.
    ''' </summary>
    Private WithEvents m_oPageRecognizing As MpsPageRecognizing = New MpsPageRecognizingClass
    Private m_ProjectBasePath As String
    Private m_oReferenceSettings As clsReferenceSettings
    Private m_ProjectLockFile As FileStream
    Private m_sProjectFilename As String
    Private m_FormCaption As String

    ''' <summary>
    ''' As with m_oProject, each WithEvents dialog or viewer field rewires the form's event handlers
    ''' whenever a different instance is assigned.
    ''' </summary>
    Private WithEvents m_oEditDlg As dlgEditDocument
    Private WithEvents m_ILocatorDlg As Galtarix.Locator.Table.dlgLocTable
    Private WithEvents m_IViewerControl As Galtarix.Locator.IViewerControl
    Private m_LocatorPropertiesHasFocus As Boolean
    Private m_sCurrentlyOpenLocDlg As String = ""

    Private m_oImgClassifier As CscImgClassifier
    Private m_ProjModified As Boolean = True
    ''' <summary>
    ''' A VB array declared with (10) has indices 0 through 10, so each of these two arrays holds 11
    ''' entries.
    ''' </summary>
    Private m_RecentProjects(10) As String
    Private m_RecProjMenuPrefix(10) As String
    Private m_bSkipToolEvents As Boolean = False
    Private m_bStopExtraction As Boolean
    Private m_eControlName As eControlName = eControlName.CtrlNothing

    ''' <summary>
    ''' The viewer and folder are declared as interfaces, so the form handles their events whatever
    ''' concrete class is assigned to them.
    ''' </summary>
    Private WithEvents m_IDocViewer As Galtarix.Shared.IDocViewer
    Private WithEvents m_IDocFolder As Galtarix.ProjectExtension.IDocFolder
    Private m_IRefresh As IRefresh
    Private m_LastCheckedItem As String

#End Region

#Region "Load and Close Forms, ... etc"

    ''' <summary>
    ''' The steps run in order: base form, field initializers, designer controls, style flags, and
    ''' finally registration in modMain, so the form is fully built before it is published as
    ''' IApplication.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' label has style to be transparent
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        ' Setting a Transparent BackColor is only accepted because SupportsTransparentBackColor
        ' was enabled on the line above; without that flag, WinForms throws an ArgumentException
        ' here.
        Me.BackColor = Color.Transparent

        ' cache the IApplication interface
        Galtarix.ProjectExtension.modMain.oIApplication = CType(Me, IApplication)

    End Sub

    ''' <summary>
    ''' When disposing is True, the call comes from Dispose() and managed components are released.
    ''' When it is False, it comes from finalization and only the base cleanup runs.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' This routine overrides the form disposing so that you can 
        ' clean up resources.
        If disposing Then
            ' components stays Nothing when the designer created no non-visual components, so it
            ' is checked before disposing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases so that the window handle and child controls are
        ' released.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
