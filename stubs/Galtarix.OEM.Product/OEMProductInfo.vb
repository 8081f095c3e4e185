' Stand-in for the OEM branding library Galtarix.OEM.Product.dll, which Galtarix.OEM.OEMInfo loads
' by file name and whose OEM*Info types it creates by name. Plain branding values, the licence
' stored as handed in, and plain splash and About windows. Not the maker's library.
Imports System.Drawing
Imports System.Windows.Forms
Imports Galtarix.OEM

''' <summary>
''' One product type serves every module: each OEM*Info below only names its module.
''' </summary>
Public Class OEMProductInfo
    Implements IOEM_Server, IOEM_Server2, IOEM_KBModuleServer, IOEM_Validation, IOEM_KTSValidation,
        IOEM_Verification, IOEM_KTSVerification, IOEM_Correction, IOEM_KTSCorrection, IOEM_DocumentReview,
        IOEM_KBAdministration, IOEM_StatisticalViewer, IOEM_SyncTool, IOEM_ProjectBuilder, IOEM_NeutralApp

    Private m_ModuleName As String
    Private m_License As Licensing
    Private m_ApplicationName As String
    Private m_Splash As Form

    Public Sub New(ByVal sModuleName As String)
        m_ModuleName = sModuleName
    End Sub

    Public Property ModuleName() As String Implements IOEM_Base.ModuleName
        Get
            Return m_ModuleName
        End Get
        Set(ByVal value As String)
            m_ModuleName = value
        End Set
    End Property

    Public ReadOnly Property ProductName() As String Implements IOEM_Base.ProductName
        Get
            Return "Galtarix Cascade"
        End Get
    End Property

    Public ReadOnly Property ProductNameProjectBuilder() As String Implements IOEM_Base.ProductNameProjectBuilder
        Get
            Return "Galtarix Cascade Project Builder"
        End Get
    End Property

    Public ReadOnly Property PlatformName() As String Implements IOEM_Base.PlatformName
        Get
            Return "Galtarix Platform"
        End Get
    End Property

    Public ReadOnly Property IntegratorName() As String Implements IOEM_Base.IntegratorName
        Get
            Return "Galtarix"
        End Get
    End Property

    Public ReadOnly Property Icon() As Icon Implements IOEM_Base.Icon
        Get
            Return SystemIcons.Application
        End Get
    End Property

    Public ReadOnly Property MsgBoxTitle() As String Implements IOEM_Base.MsgBoxTitle
        Get
            Return ProductName & " " & m_ModuleName
        End Get
    End Property

    Public Property License() As Licensing Implements IOEM_Base.License
        Get
            Return m_License
        End Get
        Set(ByVal value As Licensing)
            m_License = value
        End Set
    End Property

    Public ReadOnly Property Hardware() As HardwareType Implements IOEM_Base.Hardware
        Get
            Return HardwareType.SAL
        End Get
    End Property

    Public ReadOnly Property LogFilePrefix() As String Implements IOEM_Base.LogFilePrefix
        Get
            Return "Galtarix"
        End Get
    End Property

    Public ReadOnly Property ShowLanguageLink() As Boolean Implements IOEM_Base.ShowLanguageLink
        Get
            Return False
        End Get
    End Property

    Public Sub ShowSplash(ByVal sVersion As String) Implements IOEM_Base.ShowSplash
        HideSplash()
        m_Splash = NewWindow(sVersion)
        m_Splash.FormBorderStyle = FormBorderStyle.None
        m_Splash.Show()
        m_Splash.Refresh()
    End Sub

    Public Sub HideSplash() Implements IOEM_Base.HideSplash
        If m_Splash IsNot Nothing Then m_Splash.Close()
        m_Splash = Nothing
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String) Implements IOEM_Server.ShowAbout,
        IOEM_Server2.ShowAbout, IOEM_KBModuleServer.ShowAbout, IOEM_Validation.ShowAbout, IOEM_Verification.ShowAbout,
        IOEM_Correction.ShowAbout, IOEM_DocumentReview.ShowAbout, IOEM_KBAdministration.ShowAbout,
        IOEM_StatisticalViewer.ShowAbout, IOEM_SyncTool.ShowAbout, IOEM_ProjectBuilder.ShowAbout
        Using f As Form = NewWindow(sVersion)
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
            f.Controls.Add(ok)
            f.AcceptButton = ok
            f.Text = MsgBoxTitle
            f.ShowDialog(pOwner)
        End Using
    End Sub

    Public Sub ShowAbout(ByVal pOwner As Form, ByVal sVersion As String, ByVal sApplicationName As String) Implements IOEM_NeutralApp.ShowAbout
        m_ApplicationName = sApplicationName
        ShowAbout(pOwner, sVersion)
    End Sub

    Public Property ApplicationName() As String Implements IOEM_NeutralApp.ApplicationName
        Get
            Return m_ApplicationName
        End Get
        Set(ByVal value As String)
            m_ApplicationName = value
        End Set
    End Property

    Private Function NewWindow(ByVal sVersion As String) As Form
        Dim f As New Form With {.StartPosition = FormStartPosition.CenterScreen, .Size = New Size(360, 160), .ShowInTaskbar = False}
        f.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                       .Text = ProductName & vbNewLine & m_ModuleName & vbNewLine & "Version " & sVersion})
        Return f
    End Function

    ' Module names of the product's programs, as the branding reports them.
    Public ReadOnly Property ServerModule() As String Implements IOEM_Validation.ServerModule, IOEM_Correction.ServerModule, IOEM_DocumentReview.ServerModule, IOEM_SyncTool.ServerModule
        Get
            Return "Server"
        End Get
    End Property

    Public ReadOnly Property ServerModule2() As String Implements IOEM_Validation.ServerModule2, IOEM_Correction.ServerModule2, IOEM_DocumentReview.ServerModule2, IOEM_SyncTool.ServerModule2
        Get
            Return "Server 2"
        End Get
    End Property

    Public ReadOnly Property ValidationModule() As String Implements IOEM_Validation.ValidationModule, IOEM_KTSValidation.ValidationModule, IOEM_Correction.ValidationModule, IOEM_DocumentReview.ValidationModule, IOEM_SyncTool.ValidationModule
        Get
            Return "Validation"
        End Get
    End Property

    Public ReadOnly Property CorrectionModule() As String Implements IOEM_Validation.CorrectionModule, IOEM_Correction.CorrectionModule, IOEM_KTSCorrection.CorrectionModule, IOEM_SyncTool.CorrectionModule
        Get
            Return "Correction"
        End Get
    End Property

    Public ReadOnly Property VerificationModule() As String Implements IOEM_Verification.VerificationModule, IOEM_KTSVerification.VerificationModule, IOEM_SyncTool.VerificationModule
        Get
            Return "Verification"
        End Get
    End Property

    Public ReadOnly Property DocumentReviewModule() As String Implements IOEM_Correction.DocumentReviewModule, IOEM_DocumentReview.DocumentReviewModule
        Get
            Return "Document Review"
        End Get
    End Property

    Public ReadOnly Property KBModule() As String Implements IOEM_SyncTool.KBModule
        Get
            Return "Knowledge Base Server"
        End Get
    End Property

    Public ReadOnly Property BatchClassMenu() As String Implements IOEM_SyncTool.BatchClassMenu
        Get
            Return "Galtarix"
        End Get
    End Property

    Public ReadOnly Property StatisticsReleaseScript() As String Implements IOEM_SyncTool.StatisticsReleaseScript
        Get
            Return "Galtarix Statistics"
        End Get
    End Property

    Public ReadOnly Property KTSServerName() As String Implements IOEM_KTSBase.KTSServerName
        Get
            Return "Server"
        End Get
    End Property

    Public ReadOnly Property KTSServerFullName() As String Implements IOEM_KTSBase.KTSServerFullName
        Get
            Return ProductName & " Server"
        End Get
    End Property

    Public ReadOnly Property KTSModulesName() As String Implements IOEM_KTSBase.KTSModulesName
        Get
            Return "Modules"
        End Get
    End Property

    Public ReadOnly Property KTSModulesFullName() As String Implements IOEM_KTSBase.KTSModulesFullName
        Get
            Return ProductName & " Modules"
        End Get
    End Property

    Public ReadOnly Property SupportInvoiceEdition() As Boolean Implements IOEM_ProjectBuilder.SupportInvoiceEdition
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property SystemBasePath() As String Implements IOEM_ProjectBuilder.SystemBasePath
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleServer() As String Implements IOEM_ProjectBuilder.RuntimeModuleServer
        Get
            Return "Server"
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleServerInst1() As String Implements IOEM_ProjectBuilder.RuntimeModuleServerInst1
        Get
            Return "Server 2"
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleServerInst2() As String Implements IOEM_ProjectBuilder.RuntimeModuleServerInst2
        Get
            Return "Server 3"
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleDocumentReview() As String Implements IOEM_ProjectBuilder.RuntimeModuleDocumentReview
        Get
            Return "Document Review"
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleCorrection() As String Implements IOEM_ProjectBuilder.RuntimeModuleCorrection
        Get
            Return "Correction"
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleValidation() As String Implements IOEM_ProjectBuilder.RuntimeModuleValidation
        Get
            Return "Validation"
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleValidationStepN() As String Implements IOEM_ProjectBuilder.RuntimeModuleValidationStepN
        Get
            Return "Validation Step N"
        End Get
    End Property

    Public ReadOnly Property RuntimeModuleVerification() As String Implements IOEM_ProjectBuilder.RuntimeModuleVerification
        Get
            Return "Verification"
        End Get
    End Property
End Class

Public Class OEMServerInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Server")
    End Sub
End Class

Public Class OEMServer2Info : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Server 2")
    End Sub
End Class

Public Class OEMKBModuleServerInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Knowledge Base Server")
    End Sub
End Class

Public Class OEMProjectBuilderInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Project Builder")
    End Sub
End Class

Public Class OEMNeutralAppInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("")
    End Sub
End Class

Public Class OEMSyncToolInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Synchronization Tool")
    End Sub
End Class

Public Class OEMValidationInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Validation")
    End Sub
End Class

Public Class OEMKTSValidationInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Validation")
    End Sub
End Class

Public Class OEMVerificationInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Verification")
    End Sub
End Class

Public Class OEMKTSVerificationInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Verification")
    End Sub
End Class

Public Class OEMCorrectionInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Correction")
    End Sub
End Class

Public Class OEMKTSCorrectionInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Correction")
    End Sub
End Class

Public Class OEMDocumentReviewInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Document Review")
    End Sub
End Class

Public Class OEMKBAdministrationInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Knowledge Base Administration")
    End Sub
End Class

Public Class OEMStatisticalViewerInfo : Inherits OEMProductInfo
    Public Sub New()
        MyBase.New("Statistical Viewer")
    End Sub
End Class
