Option Strict On
Public Enum HardwareType
	KCDongle
	SAL
End Enum

''' <summary>
''' Contract that every product type in the partner library implements. OEMInfo casts each
''' created instance to one of the derived interfaces below. License is writable so OEMInfo can
''' attach its Licensing after creation.
''' </summary>
Public Interface IOEM_Base

	Property ModuleName() As String
	ReadOnly Property ProductName() As String
	ReadOnly Property ProductNameProjectBuilder() As String
	ReadOnly Property PlatformName() As String
	ReadOnly Property IntegratorName() As String

	ReadOnly Property Icon() As System.Drawing.Icon
	ReadOnly Property MsgBoxTitle() As String

	' title of message box with warnings and errors
	Property License() As Licensing

	ReadOnly Property Hardware() As HardwareType

	Sub ShowSplash(ByVal sVersion As String)

	Sub HideSplash()

	ReadOnly Property LogFilePrefix() As String
	' log file prefix

	ReadOnly Property ShowLanguageLink() As Boolean
	' Indicates if the help window should contain a link to the language selection page.
End Interface

Public Interface IOEM_Server
	Inherits IOEM_Base

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_Server2
	Inherits IOEM_Base

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_KBModuleServer
	Inherits IOEM_Base

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_KTSBase
	Inherits IOEM_Base

	ReadOnly Property KTSServerName() As String
	ReadOnly Property KTSServerFullName() As String
	ReadOnly Property KTSModulesName() As String
	ReadOnly Property KTSModulesFullName() As String
End Interface

Public Interface IOEM_Validation
	Inherits IOEM_Base

	ReadOnly Property ServerModule() As String
	ReadOnly Property ServerModule2() As String
	ReadOnly Property ValidationModule() As String
	ReadOnly Property CorrectionModule() As String

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_KTSValidation
	Inherits IOEM_KTSBase

	ReadOnly Property ValidationModule() As String
End Interface

Public Interface IOEM_Verification
	Inherits IOEM_Base

	ReadOnly Property VerificationModule() As String

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_KTSVerification
	Inherits IOEM_KTSBase

	ReadOnly Property VerificationModule() As String
End Interface

Public Interface IOEM_Correction
	Inherits IOEM_Base

	ReadOnly Property ServerModule() As String
	ReadOnly Property ServerModule2() As String
	ReadOnly Property ValidationModule() As String
	ReadOnly Property CorrectionModule() As String
	ReadOnly Property DocumentReviewModule() As String

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_KTSCorrection
	Inherits IOEM_KTSBase

	ReadOnly Property CorrectionModule() As String
End Interface

Public Interface IOEM_DocumentReview
	Inherits IOEM_Base

	ReadOnly Property DocumentReviewModule() As String
	ReadOnly Property ServerModule() As String
	ReadOnly Property ServerModule2() As String
	ReadOnly Property ValidationModule() As String

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_KBAdministration
	Inherits IOEM_Base

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_StatisticalViewer
	Inherits IOEM_Base

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
End Interface

Public Interface IOEM_SyncTool
	Inherits IOEM_Base

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
	ReadOnly Property BatchClassMenu() As String
	ReadOnly Property StatisticsReleaseScript() As String

	ReadOnly Property ServerModule() As String
	ReadOnly Property ServerModule2() As String
	ReadOnly Property KBModule() As String
	ReadOnly Property ValidationModule() As String
	ReadOnly Property VerificationModule() As String
	ReadOnly Property CorrectionModule() As String
End Interface

Public Interface IOEM_ProjectBuilder
	Inherits IOEM_Base

	ReadOnly Property SupportInvoiceEdition() As Boolean
	' TRUE, if the OEM Product Builder is designed for invoice edition, else FALSE.

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String)
	ReadOnly Property SystemBasePath() As String

	ReadOnly Property RuntimeModuleServer() As String			' server
	ReadOnly Property RuntimeModuleServerInst1() As String	' second server instance
	ReadOnly Property RuntimeModuleServerInst2() As String	' third server instance
	ReadOnly Property RuntimeModuleDocumentReview() As String
	ReadOnly Property RuntimeModuleCorrection() As String
	ReadOnly Property RuntimeModuleValidation() As String
	ReadOnly Property RuntimeModuleValidationStepN() As String
	ReadOnly Property RuntimeModuleVerification() As String

End Interface

''' <summary>
''' Unlike the other products, this one takes its module and application name from the caller
''' rather than fixing it in the library. For that reason ShowAbout also receives the name.
''' </summary>
Public Interface IOEM_NeutralApp
	Inherits IOEM_Base

	Shadows Sub ShowAbout(ByVal pOwner As System.Windows.Forms.Form, ByVal sVersion As String, ByVal sApplicationName As String)
	Property ApplicationName() As String
End Interface

Public Class OEMInfo

	''' <summary>
	''' Holds the Licensing created by the most recent Init call that sets up licensing. Each
	''' such call replaces it. Calls that skip licensing leave it unchanged, possibly Nothing.
	''' </summary>
	Private m_oLicense As Licensing
	''' <summary>
	''' One string serves as the assembly name, the file name and the namespace prefix of every
	''' looked-up type. The partner library must use it for all three, or loading or GetType
	''' fails.
	''' </summary>
	Public Const DllName As String = "Galtarix.OEM.Product"
	Public Event ValidateLicense(ByVal HardwareKey As String, ByVal CustomerName As String, ByVal ExpirationDate As String, ByVal MaxFields As Integer, ByVal ClsOnly As Boolean, ByVal CheckSum As Integer, ByVal Type As Integer, ByVal LayoutCls As Boolean, ByVal AFC As Boolean, ByRef bValid As Boolean)

	Public ReadOnly Property License() As Licensing
		Get
			Return m_oLicense
		End Get
	End Property

	''' <summary>
	''' A new Licensing is built on every call. Nothing from an earlier instance is reused.
	''' </summary>
	Private Sub InitLicensing(ByVal eAppType As Licensing.eApplicationType, ByVal sMsgBoxTitle As String)

		m_oLicense = New Licensing(eAppType, sMsgBoxTitle)

	End Sub

	''' <summary>
	''' All Init functions follow one pattern: create the product type, cast it to the expected
	''' interface, then optionally attach licensing. A wrong or missing type and a failed cast
	''' both end in the same interface-not-supported message.
	''' </summary>
	Public Function InitServerResources(ByVal sResourcesPath As String) As IOEM_Server

		Dim resourceTypeName As String = "OEMServerInfo"

		Dim oOEM As IOEM_Server
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_Server)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			' The outer message wraps the inner one. For example, a load failure reads as the
			' interface-not-supported text, a new line, then the load-failed text and the
			' loader's message. Only message text is carried over, not the caught exception
			' object.
			Throw New System.Exception(sMsg)
		End Try
		' Licensing must come after the cast, because its message box title is taken from the
		' loaded product. Server modules are licensed as Production.
		InitLicensing(Licensing.eApplicationType.Production, oOEM.MsgBoxTitle)
		oOEM.License = m_oLicense

		Return oOEM
	End Function

	Public Function InitServer2Resources(ByVal sResourcesPath As String) As IOEM_Server2

		Dim resourceTypeName As String = "OEMServer2Info"

		Dim oOEM As IOEM_Server2
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_Server2)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		InitLicensing(Licensing.eApplicationType.Production, oOEM.MsgBoxTitle)
		oOEM.License = m_oLicense

		Return oOEM
	End Function

	Public Function InitKBModuleServerResources(ByVal sResourcesPath As String, _
		ByVal sLicensePath As String) As IOEM_KBModuleServer

		Dim resourceTypeName As String = "OEMKBModuleServerInfo"

		Dim oOEM As IOEM_KBModuleServer
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_KBModuleServer)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		InitLicensing(Licensing.eApplicationType.Production, oOEM.MsgBoxTitle)
		oOEM.License = m_oLicense

		Return oOEM
	End Function

	Public Function InitProjectBuilderResources(ByVal sResourcesPath As String) As IOEM_ProjectBuilder

		Dim resourceTypeName As String = "OEMProjectBuilderInfo"

		Dim oOEM As IOEM_ProjectBuilder
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_ProjectBuilder)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		' Project Builder and KB Administration are licensed as Configuration, not Production.
		InitLicensing(Licensing.eApplicationType.Configuration, oOEM.MsgBoxTitle)
		oOEM.License = m_oLicense

		Return oOEM
	End Function

	Public Function InitNeutralResources(ByVal sResourcesPath As String, ByVal sAppName As String) As IOEM_NeutralApp

		Dim resourceTypeName As String = "OEMNeutralAppInfo"

		Dim oOEM As IOEM_NeutralApp
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_NeutralApp)
			' ModuleName is set inside the Try, so an exception from the product's setter is
			' also reported as interface-not-supported. It is set before licensing is created.
			oOEM.ModuleName = sAppName
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		InitLicensing(Licensing.eApplicationType.Production, oOEM.MsgBoxTitle)
		oOEM.License = m_oLicense

		Return oOEM
	End Function

	Public Function InitSyncToolResources(ByVal sResourcesPath As String, _
		ByVal sLicensePath As String) As IOEM_SyncTool

		Dim resourceTypeName As String = "OEMSyncToolInfo"

		Dim oOEM As IOEM_SyncTool
		Try
			' No Licensing is created here. License keeps whatever value the product itself
			' provides, and m_oLicense is not touched.
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_SyncTool)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try

		Return oOEM
	End Function

	Public Function InitValidationResources(ByVal sResourcesPath As String, ByVal bCheckLicense As Boolean) As IOEM_Validation

		Dim resourceTypeName As String = "OEMValidationInfo"

		Dim oOEM As IOEM_Validation
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_Validation)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		' With bCheckLicense False, neither m_oLicense nor the product's License is set.
		' Callers must not rely on either one afterwards.
		If bCheckLicense Then
			' Validation and verification modules share the Validation application type.
			InitLicensing(Licensing.eApplicationType.Validation, oOEM.MsgBoxTitle)
			oOEM.License = m_oLicense
		End If

		Return oOEM
	End Function

	Public Function InitKTSValidationResources(ByVal sResourcesPath As String, ByVal bCheckLicense As Boolean) As IOEM_KTSValidation

		Dim resourceTypeName As String = "OEMKTSValidationInfo"

		Dim oOEM As IOEM_KTSValidation
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_KTSValidation)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		If bCheckLicense Then
			InitLicensing(Licensing.eApplicationType.Validation, oOEM.MsgBoxTitle)
			oOEM.License = m_oLicense
		End If

		Return oOEM
	End Function

	Public Function InitVerificationResources(ByVal sResourcesPath As String, ByVal bCheckLicense As Boolean) As IOEM_Verification

		Dim resourceTypeName As String = "OEMVerificationInfo"

		Dim oOEM As IOEM_Verification
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_Verification)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		If bCheckLicense Then
			InitLicensing(Licensing.eApplicationType.Validation, oOEM.MsgBoxTitle)
			oOEM.License = m_oLicense
		End If

		Return oOEM
	End Function

	Public Function InitKTSVerificationResources(ByVal sResourcesPath As String, ByVal bCheckLicense As Boolean) As IOEM_KTSVerification

		Dim resourceTypeName As String = "OEMKTSVerificationInfo"

		Dim oOEM As IOEM_KTSVerification
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_KTSVerification)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		If bCheckLicense Then
			InitLicensing(Licensing.eApplicationType.Validation, oOEM.MsgBoxTitle)
			oOEM.License = m_oLicense
		End If

		Return oOEM
	End Function

	Public Function InitCorrectionResources(ByVal sResourcesPath As String, ByVal bCheckLicense As Boolean) As IOEM_Correction

		Dim resourceTypeName As String = "OEMCorrectionInfo"

		Dim oOEM As IOEM_Correction
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_Correction)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		If bCheckLicense Then
			' Only this function uses the Correction application type.
			InitLicensing(Licensing.eApplicationType.Correction, oOEM.MsgBoxTitle)
			oOEM.License = m_oLicense
		End If

		Return oOEM
	End Function

	Public Function InitKTSCorrectionResources(ByVal sResourcesPath As String, ByVal bCheckLicense As Boolean) As IOEM_KTSCorrection

		Dim resourceTypeName As String = "OEMKTSCorrectionInfo"

		Dim oOEM As IOEM_KTSCorrection
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_KTSCorrection)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		If bCheckLicense Then
			InitLicensing(Licensing.eApplicationType.Validation, oOEM.MsgBoxTitle)
			oOEM.License = m_oLicense
		End If

		Return oOEM
	End Function

	Public Function InitDocumentReviewResources(ByVal sResourcesPath As String, ByVal bCheckLicense As Boolean) As IOEM_DocumentReview

		Dim resourceTypeName As String = "OEMDocumentReviewInfo"

		Dim oOEM As IOEM_DocumentReview
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_DocumentReview)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		If bCheckLicense Then
			InitLicensing(Licensing.eApplicationType.Production, oOEM.MsgBoxTitle)
			oOEM.License = m_oLicense
		End If

		Return oOEM
	End Function

	''' <summary>
	''' Loads the partner library and creates one instance of the named type. Every failure is
	''' rethrown as a plain System.Exception with a localized message, so callers only need one
	''' catch. A Nothing sDllPath throws from .Length before any Try, so that case is not
	''' wrapped.
	''' </summary>
	Private Function InitResources(ByVal sTypename As String, ByVal sDllPath As String) As Object

		Dim sMsg As String

		' load library
		Dim [lib] As System.Reflection.Assembly
		' An empty path means the library is resolved by assembly name through the normal
		' probing rules. A non-empty path means the file is loaded directly from that folder.
		If sDllPath.Length > 0 Then
			Try
				' For example, "C:\Brand" becomes "C:\Brand\Galtarix.OEM.Product.dll". The
				' folder must not already end in the file name, because only the separator and
				' the file name are appended.
				[lib] = System.Reflection.Assembly.LoadFrom(sDllPath & "\" & DllName & ".dll")
			Catch Ex As System.Exception
				sMsg = String.Format(My.Resources.clsOEMInfo_lng.ErrorLoadFailed, DllName)
				Throw New System.Exception(sMsg & " " & Ex.Message)
			End Try
		Else
			Try
				[lib] = System.Reflection.Assembly.Load(DllName)
			Catch Ex As System.Exception
				sMsg = String.Format(My.Resources.clsOEMInfo_lng.ErrorLoadFailed, DllName)
				Throw New System.Exception(sMsg & " " & Ex.Message)
			End Try
		End If

		' create class instance
		Dim objType As System.Type
		Try
			' Assembly.GetType returns Nothing rather than throwing when the name is not
			' found. The Try only covers malformed names and load errors inside the library.
			' For example, "OEMServerInfo" is looked up as
			' "Galtarix.OEM.Product.OEMServerInfo".
			objType = [lib].GetType(DllName & "." & sTypename)
		Catch Ex As System.Exception
			sMsg = String.Format(My.Resources.clsOEMInfo_lng.ErrorGetTypeFailed, DllName & "." & sTypename) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		' This is the usual way a missing type surfaces. Without this check a Nothing type
		' would reach Activator and fail with a less specific message.
		If objType Is Nothing Then
			sMsg = String.Format(My.Resources.clsOEMInfo_lng.ErrorGetTypeFailed, DllName & "." & sTypename)
			Throw New System.Exception(sMsg)
		End If

		' create instance
		Dim objInstance As Object
		Try
			' The type needs a public parameterless constructor. Any exception thrown by its
			' constructor is reported here as a create-instance failure.
			objInstance = Activator.CreateInstance(objType)
		Catch Ex As System.Exception
			sMsg = String.Format(My.Resources.clsOEMInfo_lng.ErrorCreateInstanceFailed, DllName & "." & sTypename) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try

		Return objInstance
	End Function

	Public Function InitKBAdministrationResources(ByVal sResourcesPath As String, _
		ByVal sLicensePath As String) As IOEM_KBAdministration

		Dim resourceTypeName As String = "OEMKBAdministrationInfo"

		Dim oOEM As IOEM_KBAdministration
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_KBAdministration)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try
		InitLicensing(Licensing.eApplicationType.Configuration, oOEM.MsgBoxTitle)
		oOEM.License = m_oLicense

		Return oOEM
	End Function

	Public Function InitStatisticalViewerResources(ByVal sResourcesPath As String) As IOEM_StatisticalViewer

		Dim resourceTypeName As String = "OEMStatisticalViewerInfo"

		Dim oOEM As IOEM_StatisticalViewer
		Try
			oOEM = DirectCast(InitResources(resourceTypeName, sResourcesPath), IOEM_StatisticalViewer)
		Catch Ex As System.Exception
			' has to be created new, because Ex is out ouf scope outside catch block and MSGs should be adapted
			Dim sMsg As String = String.Format(My.Resources.clsOEMInfo_lng.ErrorInterfaceNotSupported, DllName & "." & resourceTypeName) & vbNewLine & Ex.Message
			Throw New System.Exception(sMsg)
		End Try

		' As with the sync tool, no licensing is set up for the statistical viewer.
		Return oOEM
	End Function

End Class

Namespace My.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class clsOEMInfo_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' The manager is created on first use without locking. Concurrent first calls may each
            ' build one, and since they are equivalent, either result can be kept.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the embedded resource name in this assembly, not the
                ' My.Resources namespace of this class. Otherwise every lookup throws
                ' MissingManifestResourceException.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.OEM.clsOEMInfo_lng", GetType(clsOEMInfo_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            ' Nothing by default, which makes GetString use the current thread's UI culture.
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property ErrorCreateInstanceFailed() As String
        Get
            ' Returns Nothing if the key is absent in every culture, including the neutral one.
            ' String.Format would then throw ArgumentNullException in the callers.
            Return ResourceManager.GetString("ErrorCreateInstanceFailed", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrorGetTypeFailed() As String
        Get
            Return ResourceManager.GetString("ErrorGetTypeFailed", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrorInterfaceNotSupported() As String
        Get
            Return ResourceManager.GetString("ErrorInterfaceNotSupported", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrorLoadFailed() As String
        Get
            Return ResourceManager.GetString("ErrorLoadFailed", resourceCulture)
        End Get
    End Property
End Class
End Namespace
