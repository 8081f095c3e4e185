' Stand-in for the document engine's project library (Galtarix.Cascade.Project): the project, its
' classes, fields and locators. Plain stand-in; not the maker's engine.
Namespace Cascade.Project

    Public Class CscProject
        Public Event AskForReadPassword(ByRef strReadPassword As String, ByRef pvbCancel As Boolean)
        Public Event AskForWritePassword(ByRef strWritePassword As String, ByRef pvbCancel As Boolean)
        Public Event OnLoad(ByVal pXmlAppNode As CscXmlNode)
        Public Event OnSave(ByVal pXmlAppNode As CscXmlNode)
        Public Event DoEvents()

        Private ReadOnly m_Classes As New CscList(Of CscClass)

        Public Property [ReadOnly]() As Boolean
        Public Property FileName() As String = ""
        Public Property IsInvoiceProject() As Boolean
        Public Property DefaultClassId() As Integer
        Public Property OLEnabled() As Boolean
        Public Property OLPath() As String = ""
        Public Property CheckPassword() As Boolean
        Public Property HasWritePassword() As Boolean
        Public Property WritePasswordEntered() As Boolean
        Public ReadOnly Property BaseClasses() As New CscBaseClasses
        Public ReadOnly Property RecogProfiles() As New CscRecogProfiles
        Public ReadOnly Property TableModels() As New CscList(Of CscTableModel)

        Public ReadOnly Property ClassCount() As Integer
            Get
                Return m_Classes.Count
            End Get
        End Property

        Public Function ClassByIndex(ByVal lIndex As Integer) As CscClass
            Return m_Classes(lIndex)
        End Function

        Public Function ClassByName(ByVal sName As String) As CscClass
            Return m_Classes.ItemByName(sName)
        End Function

        Public Function ClassByID(ByVal lClassId As Integer) As CscClass
            For Each oClass As CscClass In m_Classes
                If oClass.ID = lClassId Then Return oClass
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Back to an empty project without a file.
        ''' </summary>
        Public Sub Clear()
            m_Classes.Clear()
            BaseClasses.Clear()
            RecogProfiles.Clear()
            TableModels.Clear()
            FileName = ""
            OLPath = ""
            [ReadOnly] = False
            IsInvoiceProject = False
            OLEnabled = False
            HasWritePassword = False
            WritePasswordEntered = False
            DefaultClassId = 0
        End Sub

        Public Sub Load(ByVal sFilename As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub Save(ByVal sFilename As String)
            Throw New NotImplementedException()
        End Sub

        Public Function ValidateDefinition(ByRef sMessage As String) As Boolean
            Throw New NotImplementedException()
        End Function

        Public Sub ClassifyXDoc(ByVal XDoc As CscXDocument)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The stand-in runs no project scripts, so there is nothing to release.
        ''' </summary>
        Public Sub DeinitScriptEngine()
        End Sub
    End Class

    Public Class CscProjectClass
        Inherits CscProject
    End Class

    Public Class CscProjectLicensing
        Public Sub ActivateLicense(ByVal sCompany As String, ByVal sUser As String, ByVal sKey As String, ByVal lFlags As Integer)
            Refuse("Galtarix Cascade Project")
        End Sub
    End Class

    ''' <summary>
    ''' The project's base classes, counted from 1.
    ''' </summary>
    Public Class CscBaseClasses
        Inherits CscList(Of CscClass)

        Default Public Shadows ReadOnly Property Item(ByVal lIndex As Integer) As CscClass
            Get
                Return MyBase.Item(lIndex - 1)
            End Get
        End Property
    End Class

    Public Class CscClass
        Public Property ID() As Integer
        Public Property Name() As String = ""
        Public Property DefaultTrainingFolder() As String = ""
        Public ReadOnly Property Fields() As New CscFieldDefs
        Public ReadOnly Property Locators() As New CscList(Of CscLocatorDef)

        Public Sub Extract(ByVal XDoc As CscXDocument)
            Throw New NotImplementedException()
        End Sub
    End Class

    Public Class CscFieldDefs
        Inherits CscList(Of CscFieldDef)
    End Class

    Public Class CscFieldDef
        Public Property Name() As String = ""
    End Class

    Public Interface ICscExtractionMethod
        ReadOnly Property Name() As String
    End Interface

    Public Class CscExtractionMethodRegistry
        Public Function CreateExtractionMethod(ByVal sTypeKey As String) As ICscExtractionMethod
            Throw New NotImplementedException()
        End Function
    End Class

    Public Class CscLocatorDef
        Public Property Name() As String = ""
        Public Property Derived() As Boolean
        Public Property LocatorMethod() As ICscExtractionMethod

        Public Sub AssignLocatorMethod(ByVal oMethod As ICscExtractionMethod)
            LocatorMethod = oMethod
        End Sub
    End Class

    Public Class CscLocatorDefClass
        Inherits CscLocatorDef
    End Class

    Public Class CscTableModel
        Public Property Name() As String = ""
    End Class

    Public Class CscRecogProfiles
        Inherits CscList(Of Memphis.Forms.IMpsPageRecogProfile)

        Public Property DefaultProfileIdPr() As Integer

        Public Function ItemByID(ByVal lID As Integer) As Memphis.Forms.IMpsPageRecogProfile
            For Each oProfile As Memphis.Forms.IMpsPageRecogProfile In Me
                If oProfile.ID = lID Then Return oProfile
            Next
            Return Nothing
        End Function

        Public Function ItemExistsById(ByVal lID As Integer) As Boolean
            Return ItemByID(lID) IsNot Nothing
        End Function
    End Class

    ''' <summary>
    ''' A classification result: the ids of the classes finally chosen.
    ''' </summary>
    Public Class CscResult
        Public ReadOnly Property FinalClassIds() As New List(Of Integer)

        Public ReadOnly Property FinalClassCount() As Integer
            Get
                Return FinalClassIds.Count
            End Get
        End Property

        Public ReadOnly Property FinalClassId(ByVal lIndex As Integer) As Integer
            Get
                Return FinalClassIds(lIndex)
            End Get
        End Property
    End Class

    Public Class CscXmlNode
    End Class

    Public Class CscDocNode
        Public ReadOnly Property Representations() As New CscList(Of CscXDocNode)
    End Class

    Public Class CscDocNodeClass
        Inherits CscDocNode
    End Class

    Public Class CscXDocNode
        Public Property XDoc() As CscXDocument
    End Class

    Public Class CscXDocNodeClass
        Inherits CscXDocNode
    End Class

    Public Enum CscKnowledgeBaseAlgo
        CscKBAlgoGeneral = 0
        CscKBAlgoSpecific = 1
    End Enum

    Public Class CscKnowledgeBaseInfo
        Public Property FileName() As String = ""
        Public Property KnowledgeBaseType() As String = ""
        Public Property KnowledgeBaseAlgo() As CscKnowledgeBaseAlgo
        Public Property DocumentCount() As Integer
        Public Property Owner() As String = ""
        Public Property Description() As String = ""
        Public Property IsLicenseProtected() As Boolean

        Public Sub LoadInfo(ByVal sFilename As String)
            Throw New NotImplementedException()
        End Sub
    End Class

    Public Class CscKnowledgeBaseInfoClass
        Inherits CscKnowledgeBaseInfo
    End Class

    ''' <summary>
    ''' The project library's name for the engine's document (Galtarix.Cascade.XDoc.CscXDocument is
    ''' this document). It sits in a module so that files importing both namespaces find the XDoc
    ''' one under the plain name.
    ''' </summary>
    Public Module modProjectXDoc
        Public Class CscXDocument
            Public Property FileName() As String = ""
            Public Property ClassificationResult() As CscResult
            Public ReadOnly Property Fields() As New XDoc.CscXDocFields
            Public ReadOnly Property Representations() As New CscList(Of XDoc.CscXDocRepresentation)
            Public ReadOnly Property Words() As New CscList(Of XDoc.CscXDocWord)
            Public ReadOnly Property CDoc() As New XDoc.CscCDoc

            Public Sub Load(ByVal sFilename As String)
                Throw New NotImplementedException()
            End Sub

            Public Sub Save()
                Throw New NotImplementedException()
            End Sub
        End Class
    End Module

End Namespace
