' Stand-in for the document engine's document library (Galtarix.Cascade.XDoc): the document, its
' fields, words, pages and source images. Plain stand-in; not the maker's engine.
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

    Public Class CscXDocField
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

    Public Class CscXDocTable
        Public ReadOnly Property LineItemTemplate() As New CscXDocLineItemTemplate
    End Class

    Public Class CscXDocLineItemTemplate
        Public Property Initialized() As Boolean
    End Class

    Public Class CscXDocWord
        Public Property Text() As String = ""
    End Class

    Public Class CscXDocRepresentation
        Public ReadOnly Property Words() As New CscList(Of CscXDocWord)
    End Class

    ''' <summary>
    ''' The document's images: its source files and pages.
    ''' </summary>
    Public Class CscCDoc
        Public ReadOnly Property SourceFiles() As New CscSourceFiles
        Public ReadOnly Property Pages() As New CscList(Of CscCDocPage)

        Public Sub UnloadImages()
        End Sub
    End Class

    Public Class CscSourceFiles
        Inherits CscList(Of CscSourceFile)

        Public Sub AppendFile(ByVal sFilename As String, ByVal sFormat As String)
            Add(New CscSourceFile With {.FileName = sFilename, .Format = sFormat})
        End Sub
    End Class

    Public Class CscSourceFile
        Public Property FileName() As String = ""
        Public Property Format() As String = ""
    End Class

    Public Class CscCDocPage
        Public Property ExecuteOCR() As Boolean
    End Class

End Namespace
