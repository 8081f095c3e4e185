' Stand-in for the document engine (Galtarix.Cascade.* and Galtarix.Memphis.*), a plain stand-in
' with the members part 004 calls. Every component licence activation is refused. Not the maker's
' engine.
'
' Reading (MpsPageRecognizing.Recognize) takes a page's words from the plain text file beside its
' image: the image's name with the extension .txt (for an image of several pages, their texts one
' after another, each ended by a form feed). The text stands as laid out on the page in cells of
' 12 x 24 pixels: a word, a run of characters without blanks, at column c of line l (both from 0)
' gets the box Left 12c, Top 24l, Width 12 per character, Height 24. A page without such a file has
' no words.
Namespace Cascade

    ''' <summary>
    ''' The engine's lists: 0-based, items also found by their Name.
    ''' </summary>
    Public Class CscList(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)

        Public Function ItemByIndex(ByVal lIndex As Integer) As T
            Return Me(lIndex)
        End Function

        Public Function ItemByName(ByVal sName As String) As T
            For Each oItem As T In Me
                If CObj(oItem).Name = sName Then Return oItem
            Next
            Return Nothing
        End Function

        Public Function ItemExists(ByVal sName As String) As Boolean
            Return ItemByName(sName) IsNot Nothing
        End Function

        Public Sub Append(ByVal oItem As T)
            Add(oItem)
        End Sub

        Public Overloads Sub Remove(ByVal lIndex As Integer)
            RemoveAt(lIndex)
        End Sub
    End Class

    ''' <summary>
    ''' The licence check of every engine component: the stand-in holds no licence and accepts none.
    ''' </summary>
    Friend Module modLicence
        Friend Sub Refuse(ByVal sComponent As String)
            Throw New UnauthorizedAccessException(sComponent & ": the licence was refused; this stand-in activates no licence.")
        End Sub
    End Module

End Namespace

Namespace Cascade.Image
    Public Class CscImageLicensing
        Public Sub ActivateLicense(ByVal sCompany As String, ByVal sUser As String, ByVal sKey As String, ByVal lFlags As Integer)
            Refuse("Galtarix Cascade Image")
        End Sub
    End Class
End Namespace

Namespace Cascade.ImageClassifier
    Public Class CscImgClassifier
    End Class
End Namespace

Namespace Cascade.InvoiceLoc

    ''' <summary>
    ''' An extraction method that learns from knowledge bases; it keeps the names of those it uses.
    ''' </summary>
    Public MustInherit Class CscKBExtractionMethod
        Implements Project.ICscExtractionMethod
        Private ReadOnly m_sName As String
        Private ReadOnly m_KnowledgeBases As New List(Of String)

        Protected Sub New(ByVal sName As String)
            m_sName = sName
        End Sub

        Public ReadOnly Property Name() As String Implements Project.ICscExtractionMethod.Name
            Get
                Return m_sName
            End Get
        End Property

        Public Sub UseKnowledgeBase(ByVal sFilename As String)
            If Not m_KnowledgeBases.Contains(sFilename) Then m_KnowledgeBases.Add(sFilename)
        End Sub

        Public Sub RemoveKnowledgeBase(ByVal sFilename As String)
            m_KnowledgeBases.Remove(sFilename)
        End Sub

        Public ReadOnly Property UsedKnowledgeBaseCount() As Integer
            Get
                Return m_KnowledgeBases.Count
            End Get
        End Property

        Public ReadOnly Property UsedKnowledgeBaseName(ByVal lIndex As Integer) As String
            Get
                Return m_KnowledgeBases(lIndex)
            End Get
        End Property
    End Class

    Public Class CscGerAmountExtraction
        Inherits CscKBExtractionMethod
        Public Sub New()
            MyBase.New("GerAmounts")
        End Sub
    End Class

    Public Class CscGerDatesExtraction
        Inherits CscKBExtractionMethod
        Public Sub New()
            MyBase.New("GerDates")
        End Sub
    End Class

    Public Class CscGerOrderExtraction
        Inherits CscKBExtractionMethod
        Public Sub New()
            MyBase.New("GerOrder")
        End Sub
    End Class

End Namespace

Namespace Memphis.FR
    Public Class MpsOCRFRLicensing
        Public Sub ActivateLicense(ByVal sCompany As String, ByVal sUser As String, ByVal sKey As String, ByVal lFlags As Integer)
            Cascade.Refuse("Galtarix Memphis FR")
        End Sub
    End Class
End Namespace

Namespace Memphis.Forms

    Public Interface IMpsRecogProfile
        ReadOnly Property ID() As Integer
    End Interface

    Public Interface IMpsPageRecogProfile
        Inherits IMpsRecogProfile
    End Interface

    ''' <summary>
    ''' A page recognition profile of the project, known by its ID.
    ''' </summary>
    Public Class MpsPageRecogProfile
        Implements IMpsPageRecogProfile

        Public Sub New(ByVal lID As Integer)
            ID = lID
        End Sub

        Public ReadOnly Property ID() As Integer Implements IMpsRecogProfile.ID
    End Class

    Public Enum MpsRotationType
        MpsRotationNone = 0
        MpsRotation90 = 1
        MpsRotation180 = 2
        MpsRotation270 = 3
    End Enum

    Public Class MpsPageRecognizing
        Public Event OnStartPageProcessing(ByVal Index As Integer, ByVal Count As Integer, ByRef bCancel As Boolean)
        Public Event OnEndPageProcessing(ByVal Index As Integer, ByVal Count As Integer, ByRef bCancel As Boolean)
        Public Event OnReportPercentage(ByVal Percentage As Integer, ByRef bCancel As Boolean)
        Public Event OnReportRecognizedRect(ByVal RecognizerPassNumber As Integer, ByVal Left As Integer, ByVal Top As Integer, ByVal Right As Integer, ByVal Bottom As Integer, ByRef bCancel As Boolean)
        Public Event OnRotate(ByVal Index As Integer, ByVal Rotation As MpsRotationType, ByRef bRotated As Boolean, ByRef bCancel As Boolean)
        Public Event OnGetRecogProfileByID(ByVal ID As Integer, ByRef ppProfile As IMpsRecogProfile)

        Public Property MaxRecognitionProcesses() As Integer = 1

        Public Sub ActivateLicense(ByVal sCompany As String, ByVal sUser As String, ByVal sKey As String, ByVal lFlags As Integer)
            Cascade.Refuse("Galtarix Memphis page recognition")
        End Sub

        Public Const CELL_WIDTH As Integer = 12
        Public Const CELL_HEIGHT As Integer = 24

        ''' <summary>
        ''' Reads the page lPageIndex, or with -1 every page marked ExecuteOCR, into the document's
        ''' first representation (see the top of this file), in place of the words it had there.
        ''' </summary>
        Public Sub Recognize(ByVal XDoc As Cascade.XDoc.CscXDocument, ByVal oProfile As IMpsPageRecogProfile, ByVal lPageIndex As Integer)
            If XDoc.Representations.Count = 0 Then XDoc.Representations.Add(New Cascade.XDoc.CscXDocRepresentation)
            Dim oWords As Cascade.CscList(Of Cascade.XDoc.CscXDocWord) = XDoc.Representations(0).Words
            For lPage As Integer = 0 To XDoc.CDoc.Pages.Count - 1
                Dim oPage As Cascade.XDoc.CscCDocPage = XDoc.CDoc.Pages(lPage)
                If If(lPageIndex < 0, Not oPage.ExecuteOCR, lPage <> lPageIndex) Then Continue For
                For i As Integer = oWords.Count - 1 To 0 Step -1
                    If oWords(i).PageIndex = lPage Then oWords.RemoveAt(i)
                Next
                Dim sTextFile As String = IO.Path.ChangeExtension(oPage.SourceFile.FileName, ".txt")
                Dim asPages As String() = If(IO.File.Exists(sTextFile), IO.File.ReadAllText(sTextFile).Split(ChrW(12)), New String() {})
                Dim asLines As String() = If(oPage.FrameIndex < asPages.Length, asPages(oPage.FrameIndex).Replace(vbCr, "").Split(ChrW(10)), New String() {})
                For lLine As Integer = 0 To asLines.Length - 1
                    For Each oMatch As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(asLines(lLine), "\S+")
                        oWords.Add(New Cascade.XDoc.CscXDocWord With {.Text = oMatch.Value, .PageIndex = lPage, .Left = CELL_WIDTH * oMatch.Index,
                                                                      .Top = CELL_HEIGHT * lLine, .Width = CELL_WIDTH * oMatch.Length, .Height = CELL_HEIGHT})
                    Next
                Next
                oPage.ExecuteOCR = False
            Next
        End Sub
    End Class

    Public Class MpsPageRecognizingClass
        Inherits MpsPageRecognizing
    End Class

    Public Class MpsZoneRecognizing
        Public Sub ActivateLicense(ByVal sCompany As String, ByVal sUser As String, ByVal sKey As String, ByVal lFlags As Integer)
            Cascade.Refuse("Galtarix Memphis zone recognition")
        End Sub
    End Class

    Public Class MpsZoneRecognizingClass
        Inherits MpsZoneRecognizing
    End Class

End Namespace
