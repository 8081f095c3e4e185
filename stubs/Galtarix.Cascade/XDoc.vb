' Stand-in for the document engine's document library (Galtarix.Cascade.XDoc): the document, its
' fields, words, pages and source images. Plain stand-in; not the maker's engine.
'
' The document file (.xdc) is the stand-in's own plain XML; CscXDocument.Load reads it, Save writes it:
'   <XDocument>
'     <SourceFile Name="scan.tif" Format="TIFF"/>     an image; a file beside the .xdc by name only
'     <Page Source="0" Frame="0"/>                    a page: its source file and frame (0-based)
'     <Representation>                                the words read, each with its page (0-based)
'       <Word Text="Total" Page="0" Left="40" Top="400" Width="90" Height="20"/>   and box in pixels
'     </Representation>
'     <Field Name="Total" Text="12.50" Page="0" Left="200" Top="400" Width="80" Height="20"/>
'     <Field Name="Items">                            a table field: its columns, then its rows, each
'       <Column Name="Description"/><Column Name="Amount"/>          with a cell per column
'       <Row><Cell Text="Pens"/><Cell Text="2.50"/></Row>
'     </Field>
'     <Class ID="2"/>                                 the classification result: the final classes
'   </XDocument>
' Page and box may be left out (no place on a page). AppendFile adds an image and one page per frame
' of it (a multi-page TIFF gives several); a page reads its image when first asked, and
' CDoc.UnloadImages frees them.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Xml.Linq

Namespace Cascade.Project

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
            Public ReadOnly Property CDoc() As New XDoc.CscCDoc

            ''' <summary>
            ''' The words of the first representation; none while nothing has been read.
            ''' </summary>
            Public ReadOnly Property Words() As CscList(Of XDoc.CscXDocWord)
                Get
                    Return If(Representations.Count = 0, New CscList(Of XDoc.CscXDocWord), Representations(0).Words)
                End Get
            End Property

            ''' <summary>
            ''' Reads a document file (format at the top of this file).
            ''' </summary>
            Public Sub Load(ByVal sFilename As String)
                Dim oRoot As XElement = XDocument.Load(sFilename).Root
                If oRoot.Name <> "XDocument" Then Throw New InvalidDataException(sFilename & " is not a document file.")
                Dim sFolder As String = Path.GetDirectoryName(Path.GetFullPath(sFilename))
                CDoc.UnloadImages()
                CDoc.SourceFiles.Clear()
                CDoc.Pages.Clear()
                Representations.Clear()
                Fields.Clear()
                ClassificationResult = Nothing
                For Each oElement As XElement In oRoot.<SourceFile>
                    CDoc.SourceFiles.Add(New XDoc.CscSourceFile With {.FileName = Path.Combine(sFolder, oElement.@Name), .Format = oElement.@Format & ""})
                Next
                For Each oElement As XElement In oRoot.<Page>
                    CDoc.Pages.Add(New XDoc.CscCDocPage(CDoc.SourceFiles(CInt(oElement.@Source)), CInt(Val(oElement.@Frame))))
                Next
                For Each oElement As XElement In oRoot.<Representation>
                    Dim oRepresentation As New XDoc.CscXDocRepresentation
                    For Each oWord As XElement In oElement.<Word>
                        oRepresentation.Words.Add(ReadArea(New XDoc.CscXDocWord With {.Text = oWord.@Text & ""}, oWord))
                    Next
                    Representations.Add(oRepresentation)
                Next
                For Each oElement As XElement In oRoot.<Field>
                    Dim oField As XDoc.CscXDocField = ReadArea(Fields.Create(oElement.@Name & ""), oElement)
                    oField.Text = oElement.@Text & ""
                    oField.Table.Columns.AddRange(From c In oElement.<Column> Select c.@Name & "")
                    oField.Table.Rows.AddRange(From r In oElement.<Row> Select (From c In r.<Cell> Select c.@Text & "").ToList())
                Next
                If oRoot.<Class>.Any() Then
                    ClassificationResult = New CscResult
                    ClassificationResult.FinalClassIds.AddRange(From c In oRoot.<Class> Select CInt(c.@ID))
                End If
                FileName = sFilename
            End Sub

            ''' <summary>
            ''' Writes the document to its FileName (format at the top of this file).
            ''' </summary>
            Public Sub Save()
                Dim sFolder As String = Path.GetDirectoryName(Path.GetFullPath(FileName))
                Dim oRoot = <XDocument/>
                For Each oSource As XDoc.CscSourceFile In CDoc.SourceFiles
                    Dim bBeside As Boolean = String.Equals(Path.GetDirectoryName(oSource.FileName), sFolder, StringComparison.OrdinalIgnoreCase)
                    oRoot.Add(<SourceFile Name=<%= If(bBeside, Path.GetFileName(oSource.FileName), oSource.FileName) %> Format=<%= oSource.Format %>/>)
                Next
                For Each oPage As XDoc.CscCDocPage In CDoc.Pages
                    oRoot.Add(<Page Source=<%= CDoc.SourceFiles.IndexOf(oPage.SourceFile) %> Frame=<%= oPage.FrameIndex %>/>)
                Next
                For Each oRepresentation As XDoc.CscXDocRepresentation In Representations
                    oRoot.Add(<Representation><%= From w In oRepresentation.Words Select WriteArea(<Word Text=<%= w.Text %>/>, w) %></Representation>)
                Next
                For Each oField As XDoc.CscXDocField In Fields
                    oRoot.Add(WriteArea(<Field Name=<%= oField.Name %> Text=<%= oField.Text %>>
                                            <%= From c In oField.Table.Columns Select <Column Name=<%= c %>/> %>
                                            <%= From r In oField.Table.Rows Select <Row><%= From c In r Select <Cell Text=<%= c %>/> %></Row> %>
                                        </Field>, oField))
                Next
                If ClassificationResult IsNot Nothing Then
                    oRoot.Add(From lId In ClassificationResult.FinalClassIds Select <Class ID=<%= lId %>/>)
                End If
                oRoot.Save(FileName)
            End Sub

            Private Shared Function ReadArea(Of T As XDoc.CscXDocArea)(ByVal oArea As T, ByVal oElement As XElement) As T
                If oElement.@Page Is Nothing Then Return oArea
                oArea.PageIndex = CInt(oElement.@Page)
                oArea.Left = CInt(Val(oElement.@Left))
                oArea.Top = CInt(Val(oElement.@Top))
                oArea.Width = CInt(Val(oElement.@Width))
                oArea.Height = CInt(Val(oElement.@Height))
                Return oArea
            End Function

            Private Shared Function WriteArea(ByVal oElement As XElement, ByVal oArea As XDoc.CscXDocArea) As XElement
                If oArea.PageIndex >= 0 Then
                    oElement.Add(New XAttribute("Page", oArea.PageIndex), New XAttribute("Left", oArea.Left), New XAttribute("Top", oArea.Top),
                                 New XAttribute("Width", oArea.Width), New XAttribute("Height", oArea.Height))
                End If
                Return oElement
            End Function
        End Class
    End Module

End Namespace

Namespace Cascade.XDoc

    Public Class CscXDocument
        Inherits Project.CscXDocument
    End Class

    Public Class CscXDocumentClass
        Inherits CscXDocument
    End Class

    Public Class CscXDocLicensing
        Public Sub ActivateLicense(ByVal sCompany As String, ByVal sUser As String, ByVal sKey As String, ByVal lFlags As Integer)
            Refuse("Galtarix Cascade XDoc")
        End Sub
    End Class

    Public Class CscXDocLicensingClass
        Inherits CscXDocLicensing
    End Class

    Public Class CscXDocFields
        Inherits CscList(Of CscXDocField)

        Public Function Exists(ByVal sName As String) As Boolean
            Return ItemExists(sName)
        End Function

        Public Function Create(ByVal sName As String) As CscXDocField
            Dim oField As New CscXDocField With {.Name = sName}
            Add(oField)
            Return oField
        End Function
    End Class

    ''' <summary>
    ''' A place on a page: the page (0-based; -1 for none) and the box on it in pixels.
    ''' </summary>
    Public MustInherit Class CscXDocArea
        Public Property PageIndex() As Integer = -1
        Public Property Left() As Integer
        Public Property Top() As Integer
        Public Property Width() As Integer
        Public Property Height() As Integer
    End Class

    Public Class CscXDocField
        Inherits CscXDocArea
        Public Property Name() As String = ""
        Public Property Text() As String = ""
        Public ReadOnly Property Table() As New CscXDocTable

        Public Sub Clear()
            Text = ""
        End Sub

        Public Sub InitLineItemTemplate()
            Table.LineItemTemplate.Initialized = True
        End Sub
    End Class

    ''' <summary>
    ''' A field's table: the names of its columns and its rows, each a list of cell texts, one per
    ''' column. A field without columns is no table.
    ''' </summary>
    Public Class CscXDocTable
        Public ReadOnly Property Columns() As New List(Of String)
        Public ReadOnly Property Rows() As New List(Of List(Of String))
        Public ReadOnly Property LineItemTemplate() As CscXDocLineItemTemplate

        Public Sub New()
            LineItemTemplate = New CscXDocLineItemTemplate(Me)
        End Sub
    End Class

    ''' <summary>
    ''' The line items that training takes from a table: those of the table it belongs to.
    ''' </summary>
    Public Class CscXDocLineItemTemplate
        Public Property Initialized() As Boolean
        Public ReadOnly Property Table() As CscXDocTable

        Public Sub New(ByVal oTable As CscXDocTable)
            Table = oTable
        End Sub
    End Class

    Public Class CscXDocWord
        Inherits CscXDocArea
        Public Property Text() As String = ""
    End Class

    Public Class CscXDocRepresentation
        Public ReadOnly Property Words() As New CscList(Of CscXDocWord)
    End Class

    ''' <summary>
    ''' The document's images: its source files and pages.
    ''' </summary>
    Public Class CscCDoc
        Public ReadOnly Property SourceFiles() As CscSourceFiles
        Public ReadOnly Property Pages() As New CscList(Of CscCDocPage)

        Public Sub New()
            SourceFiles = New CscSourceFiles(Pages)
        End Sub

        ''' <summary>
        ''' Frees the page images read so far; a page reads its image again when next asked.
        ''' </summary>
        Public Sub UnloadImages()
            For Each oPage As CscCDocPage In Pages
                oPage.UnloadImage()
            Next
        End Sub
    End Class

    Public Class CscSourceFiles
        Inherits CscList(Of CscSourceFile)
        Private ReadOnly m_Pages As CscList(Of CscCDocPage)

        Friend Sub New(ByVal oPages As CscList(Of CscCDocPage))
            m_Pages = oPages
        End Sub

        ''' <summary>
        ''' Adds an image file and a page for each of its frames.
        ''' </summary>
        Public Sub AppendFile(ByVal sFilename As String, ByVal sFormat As String)
            Dim oSource As New CscSourceFile With {.FileName = Path.GetFullPath(sFilename), .Format = sFormat}
            Dim lFrames As Integer = 1
            Using oImage As System.Drawing.Image = CscCDocPage.ReadImage(oSource.FileName)
                If oImage.FrameDimensionsList.Contains(FrameDimension.Page.Guid) Then lFrames = oImage.GetFrameCount(FrameDimension.Page)
            End Using
            Add(oSource)
            For lFrame As Integer = 0 To lFrames - 1
                m_Pages.Add(New CscCDocPage(oSource, lFrame))
            Next
        End Sub
    End Class

    Public Class CscSourceFile
        Public Property FileName() As String = ""
        Public Property Format() As String = ""
    End Class

    ''' <summary>
    ''' A page: one frame of a source image.
    ''' </summary>
    Public Class CscCDocPage
        Private m_oImage As System.Drawing.Image

        Public Property ExecuteOCR() As Boolean
        Public ReadOnly Property SourceFile() As CscSourceFile
        Public ReadOnly Property FrameIndex() As Integer

        Public Sub New(ByVal oSourceFile As CscSourceFile, ByVal lFrameIndex As Integer)
            SourceFile = oSourceFile
            FrameIndex = lFrameIndex
        End Sub

        ''' <summary>
        ''' The page's image, read from its source file when first asked for.
        ''' </summary>
        Public Function GetImage() As System.Drawing.Image
            If m_oImage Is Nothing Then
                Using oFile As System.Drawing.Image = ReadImage(SourceFile.FileName)
                    If FrameIndex > 0 Then oFile.SelectActiveFrame(FrameDimension.Page, FrameIndex)
                    m_oImage = New Bitmap(oFile)
                End Using
            End If
            Return m_oImage
        End Function

        Friend Sub UnloadImage()
            If m_oImage IsNot Nothing Then m_oImage.Dispose()
            m_oImage = Nothing
        End Sub

        ''' <summary>
        ''' Reads an image from memory, so that the file stays free to be moved or deleted.
        ''' </summary>
        Friend Shared Function ReadImage(ByVal sFilename As String) As System.Drawing.Image
            Return System.Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(sFilename)))
        End Function
    End Class

End Namespace
