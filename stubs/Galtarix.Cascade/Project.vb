' Stand-in for the document engine's project library (Galtarix.Cascade.Project): the project, its
' classes, fields and locators. Plain stand-in; not the maker's engine.
'
' The project file (.fpr) is the stand-in's own plain XML; CscProject.Load reads it, Save writes it:
'   <Project InvoiceProject="false" DefaultClassId="1" ReadPassword="" WritePassword="">
'     <OnlineLearning Enabled="true" Path="/data/ol"/>
'     <RecogProfile ID="1" Default="true"/>                 recognition profiles, one the default
'     <TableModel Name="LineItems"/>
'     <Class ID="1" Name="Invoice" Base="true" DefaultTrainingFolder="">   Base: a base class
'       <Field Name="Total"/>
'       <Field Name="Items" TableModel="LineItems" Locator="Items"/>   a table field: its table model and
'       <Locator Name="Items" Method="Tables"/>              the locator (method Tables) that trains it
'       <Locator Name="Amounts" Method="GerAmounts" Derived="false">      Method: an extraction
'         <KnowledgeBase Name="amounts.kba"/>    method's type key (GerAmounts, GerDates, GerOrder of
'       </Locator>                               Cascade.InvoiceLoc: knowledge bases it uses); none
'     </Class>                                   for a locator without one
'   </Project>
' Every attribute but the names may be left out (false, 0 or empty). Passwords stand in the file
' as they are typed; with CheckPassword set, Load asks for them through AskForReadPassword and
' AskForWritePassword. Beside the file lie TrainingSets/<class>/ and KnowledgeBases/
' (Galtarix.Locator.modExtrTrainSet); CscKnowledgeBaseInfo.LoadInfo tells the knowledge-base file.
'
' Classification (CscProject.ClassifyXDoc) chooses the first class, in the file's order, whose name
' is one of the document's words (letter case aside); else the default class, when there is one.
' Extraction (CscClass.Extract) fills the class's fields from the document's words by what its
' knowledge bases learned in training (rule at the top of KnowledgeBase.vb).
Imports System.IO
Imports System.Xml.Linq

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
        Public Property ReadPassword() As String = ""
        Public Property WritePassword() As String = ""
        Public Property WritePasswordEntered() As Boolean

        Public ReadOnly Property HasWritePassword() As Boolean
            Get
                Return WritePassword <> ""
            End Get
        End Property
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
            ReadPassword = ""
            WritePassword = ""
            WritePasswordEntered = False
            DefaultClassId = 0
        End Sub

        ''' <summary>
        ''' Reads the project file (format at the top of this file). A wrong or withheld read
        ''' password stops the load; the write password, when given right, allows saving.
        ''' </summary>
        Public Sub Load(ByVal sFilename As String)
            Dim oRoot As XElement = XDocument.Load(sFilename).Root
            If oRoot.Name <> "Project" Then Throw New InvalidDataException(sFilename & " is not a project file.")
            Clear()
            If CheckPassword AndAlso oRoot.@ReadPassword <> "" Then
                Dim sPassword As String = "", bCancel As Boolean
                RaiseEvent AskForReadPassword(sPassword, bCancel)
                If bCancel OrElse sPassword <> oRoot.@ReadPassword Then Throw New UnauthorizedAccessException("No valid read password was entered for " & sFilename & ".")
            End If
            ReadPassword = oRoot.@ReadPassword & ""
            WritePassword = oRoot.@WritePassword & ""
            If CheckPassword AndAlso HasWritePassword Then
                Dim sPassword As String = "", bCancel As Boolean
                RaiseEvent AskForWritePassword(sPassword, bCancel)
                WritePasswordEntered = Not bCancel AndAlso sPassword = WritePassword
            End If
            IsInvoiceProject = Flag(oRoot.@InvoiceProject)
            DefaultClassId = Val(oRoot.@DefaultClassId)
            OLEnabled = Flag(oRoot.<OnlineLearning>.@Enabled)
            OLPath = oRoot.<OnlineLearning>.@Path & ""
            For Each oElement As XElement In oRoot.<RecogProfile>
                RecogProfiles.Add(New Memphis.Forms.MpsPageRecogProfile(CInt(Val(oElement.@ID))))
                If Flag(oElement.@Default) Then RecogProfiles.DefaultProfileIdPr = CInt(Val(oElement.@ID))
            Next
            For Each oElement As XElement In oRoot.<TableModel>
                TableModels.Add(New CscTableModel With {.Name = oElement.@Name})
            Next
            Dim oRegistry As New CscExtractionMethodRegistry
            For Each oElement As XElement In oRoot.<Class>
                Dim oClass As New CscClass With {.ID = CInt(Val(oElement.@ID)), .Name = oElement.@Name & "", .DefaultTrainingFolder = oElement.@DefaultTrainingFolder & "", .Project = Me}
                For Each oField As XElement In oElement.<Field>
                    oClass.Fields.Add(New CscFieldDef With {.Name = oField.@Name & "", .TableModel = oField.@TableModel & "", .Locator = oField.@Locator & ""})
                Next
                For Each oLocElement As XElement In oElement.<Locator>
                    Dim oLocator As New CscLocatorDef With {.Name = oLocElement.@Name & "", .Derived = Flag(oLocElement.@Derived)}
                    If oLocElement.@Method <> "" Then oLocator.AssignLocatorMethod(oRegistry.CreateExtractionMethod(oLocElement.@Method))
                    For Each oKB As XElement In oLocElement.<KnowledgeBase>
                        CType(oLocator.LocatorMethod, InvoiceLoc.CscKBExtractionMethod).UseKnowledgeBase(oKB.@Name)
                    Next
                    oClass.Locators.Add(oLocator)
                Next
                m_Classes.Add(oClass)
                If Flag(oElement.@Base) Then BaseClasses.Add(oClass)
            Next
            FileName = sFilename
        End Sub

        ''' <summary>
        ''' Writes the project file (format at the top of this file); a read-only project is not
        ''' written.
        ''' </summary>
        Public Sub Save(ByVal sFilename As String)
            If [ReadOnly] Then Throw New InvalidOperationException("The project is read-only and is not saved.")
            Dim oRoot = <Project InvoiceProject=<%= IsInvoiceProject %> DefaultClassId=<%= DefaultClassId %>
                            ReadPassword=<%= ReadPassword %> WritePassword=<%= WritePassword %>>
                            <OnlineLearning Enabled=<%= OLEnabled %> Path=<%= OLPath %>/>
                        </Project>
            For Each oProfile As Memphis.Forms.IMpsPageRecogProfile In RecogProfiles
                oRoot.Add(<RecogProfile ID=<%= oProfile.ID %> Default=<%= oProfile.ID = RecogProfiles.DefaultProfileIdPr %>/>)
            Next
            For Each oModel As CscTableModel In TableModels
                oRoot.Add(<TableModel Name=<%= oModel.Name %>/>)
            Next
            For Each oClass As CscClass In m_Classes
                Dim oElement = <Class ID=<%= oClass.ID %> Name=<%= oClass.Name %> Base=<%= BaseClasses.Contains(oClass) %>
                                   DefaultTrainingFolder=<%= oClass.DefaultTrainingFolder %>>
                                   <%= From oField In oClass.Fields Select <Field Name=<%= oField.Name %> TableModel=<%= If(oField.TableModel = "", Nothing, oField.TableModel) %>
                                                                                 Locator=<%= If(oField.Locator = "", Nothing, oField.Locator) %>/> %>
                               </Class>
                For Each oLocator As CscLocatorDef In oClass.Locators
                    Dim oLocElement = <Locator Name=<%= oLocator.Name %> Derived=<%= oLocator.Derived %>/>
                    Dim oMethod = TryCast(oLocator.LocatorMethod, InvoiceLoc.CscKBExtractionMethod)
                    If oLocator.LocatorMethod IsNot Nothing Then oLocElement.@Method = oLocator.LocatorMethod.Name
                    For i As Integer = 0 To If(oMethod Is Nothing, 0, oMethod.UsedKnowledgeBaseCount) - 1
                        oLocElement.Add(<KnowledgeBase Name=<%= oMethod.UsedKnowledgeBaseName(i) %>/>)
                    Next
                    oElement.Add(oLocElement)
                Next
                oRoot.Add(oElement)
            Next
            oRoot.Save(sFilename)
            FileName = sFilename
        End Sub

        ''' <summary>
        ''' Checks the definition: classes with unique names and IDs, each with uniquely named
        ''' fields; the default class and the base classes an invoice project needs; the online
        ''' learning folder. sMessage says what is wrong, one line each.
        ''' </summary>
        Public Function ValidateDefinition(ByRef sMessage As String) As Boolean
            Dim oErrors As New List(Of String)
            If m_Classes.Count = 0 Then oErrors.Add("The project has no classes.")
            For Each oClass As CscClass In m_Classes
                If oClass.Name = "" Then oErrors.Add("The class with the ID " & oClass.ID & " has no name.")
                If m_Classes.Where(Function(c) c.Name = oClass.Name).Count() > 1 Then oErrors.Add("More than one class is named " & oClass.Name & ".")
                If m_Classes.Where(Function(c) c.ID = oClass.ID).Count() > 1 Then oErrors.Add("More than one class has the ID " & oClass.ID & ".")
                If oClass.Fields.Count = 0 Then oErrors.Add("The class " & oClass.Name & " has no fields.")
                For Each oField As CscFieldDef In oClass.Fields
                    If oField.Name = "" Then oErrors.Add("The class " & oClass.Name & " has a field without a name.")
                    If oClass.Fields.Where(Function(f) f.Name = oField.Name).Count() > 1 Then oErrors.Add("The class " & oClass.Name & " has more than one field named " & oField.Name & ".")
                Next
            Next
            If DefaultClassId > 0 AndAlso ClassByID(DefaultClassId) Is Nothing Then oErrors.Add("The default class ID " & DefaultClassId & " names no class.")
            If IsInvoiceProject AndAlso BaseClasses.Count = 0 Then oErrors.Add("The invoice project has no base class.")
            If OLEnabled AndAlso OLPath = "" Then oErrors.Add("Online learning is enabled but has no folder.")
            sMessage = String.Join(vbCrLf, oErrors.Distinct())
            Return oErrors.Count = 0
        End Function

        Private Shared Function Flag(ByVal sValue As String) As Boolean
            Return String.Equals(sValue, "true", StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' Gives the document the class chosen by the rule at the top of this file as its
        ''' classification result; one without a class chosen has no final class.
        ''' </summary>
        Public Sub ClassifyXDoc(ByVal XDoc As CscXDocument)
            Dim oClass As CscClass = m_Classes.FirstOrDefault(Function(c) XDoc.Words.Any(Function(w) String.Equals(w.Text, c.Name, StringComparison.OrdinalIgnoreCase)))
            If oClass Is Nothing Then oClass = ClassByID(DefaultClassId)
            XDoc.ClassificationResult = New CscResult
            If oClass IsNot Nothing Then XDoc.ClassificationResult.FinalClassIds.Add(oClass.ID)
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
        Public Property Project() As CscProject
        Public Property ID() As Integer
        Public Property Name() As String = ""
        Public Property DefaultTrainingFolder() As String = ""
        Public ReadOnly Property Fields() As New CscFieldDefs
        Public ReadOnly Property Locators() As New CscList(Of CscLocatorDef)

        ''' <summary>
        ''' Fills the class's fields by the knowledge bases its extraction methods use, those in the
        ''' KnowledgeBases folder beside the project file (rule at the top of KnowledgeBase.vb).
        ''' </summary>
        Public Sub Extract(ByVal XDoc As CscXDocument)
            Dim sFolder As String = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(Project.FileName)), "KnowledgeBases")
            InvoiceLoc.CscKnowledgeBase.Extract(XDoc, Me, InvoiceLoc.CscKnowledgeBase.OfClass(Me, sFolder))
        End Sub
    End Class

    Public Class CscFieldDefs
        Inherits CscList(Of CscFieldDef)
    End Class

    Public Class CscFieldDef
        Public Property Name() As String = ""
        Public Property TableModel() As String = ""
        Public Property Locator() As String = ""
    End Class

    Public Interface ICscExtractionMethod
        ReadOnly Property Name() As String
    End Interface

    Public Class CscExtractionMethodRegistry
        Public Function CreateExtractionMethod(ByVal sTypeKey As String) As ICscExtractionMethod
            Select Case sTypeKey
                Case "GerAmounts" : Return New InvoiceLoc.CscGerAmountExtraction()
                Case "GerDates" : Return New InvoiceLoc.CscGerDatesExtraction()
                Case "GerOrder" : Return New InvoiceLoc.CscGerOrderExtraction()
                Case "Tables" : Return New CscTableExtraction()
            End Select
            Throw New ArgumentException("The engine has no extraction method " & sTypeKey & ".")
        End Function
    End Class

    ''' <summary>
    ''' The table extraction method: it finds a table field's rows and columns.
    ''' </summary>
    Public Class CscTableExtraction
        Implements ICscExtractionMethod

        Public ReadOnly Property Name() As String Implements ICscExtractionMethod.Name
            Get
                Return "Tables"
            End Get
        End Property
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

        ''' <summary>
        ''' Reads the head of a knowledge-base file of the stand-in (format at the top of
        ''' KnowledgeBase.vb), its samples counted.
        ''' </summary>
        Public Sub LoadInfo(ByVal sFilename As String)
            Dim oRoot As XElement = XDocument.Load(sFilename).Root
            If oRoot.Name <> "KnowledgeBase" Then Throw New InvalidDataException(Path.GetFileName(sFilename) & " is not a knowledge base.")
            FileName = sFilename
            KnowledgeBaseType = oRoot.@Type & ""
            KnowledgeBaseAlgo = If(oRoot.@Algorithm = "Specific", CscKnowledgeBaseAlgo.CscKBAlgoSpecific, CscKnowledgeBaseAlgo.CscKBAlgoGeneral)
            DocumentCount = oRoot.<Sample>.Count()
            Owner = oRoot.@Owner & ""
            Description = oRoot.@Description & ""
            IsLicenseProtected = oRoot.@LicenseProtected = "true"
        End Sub
    End Class

    Public Class CscKnowledgeBaseInfoClass
        Inherits CscKnowledgeBaseInfo
    End Class

End Namespace
