' Stand-in for the knowledge bases of the document engine's invoice extraction methods
' (Galtarix.Cascade.InvoiceLoc): what training teaches them, kept in one file per knowledge base.
' Plain stand-in; not the maker's engine.
'
' The knowledge-base file (.kba amounts, .kbi dates, .kbo orders; in the project's KnowledgeBases
' folder) is the stand-in's own plain XML; CscKnowledgeBaseInfo.LoadInfo reads its head, Create
' (Galtarix.ProjectExtension.dlgCreateKnowledgeBase) writes it without samples, training writes them:
'   <KnowledgeBase Type="GerAmounts" Algorithm="General" Owner="" Description="" LicenseProtected="false">
'     <Sample Document="/kb/TrainingSets/Invoice/a.xdc" Class="Invoice">     one per trained document
'       <Field Name="Total" Value="12.50" Page="0" Left="200" Top="400" Width="80" Height="20"
'              Before="Total:" Above="Amount"/>
'     </Sample>
'   </KnowledgeBase>
' Type is the type key of the extraction method using the file (Algorithm: General or Specific).
' The stand-in's methods have no fields of their own: a sample holds every field of the document's
' class that has a value, with the value's place on its page (left out when it is found nowhere)
' and the words next to it there: Before, the nearest word left of it on its line; Above, the
' nearest word over it. A value without a place of its own is looked for among the document's
' words. Training a document again replaces its sample; batch training of a class replaces all
' the samples of the class.
'
' Extraction (CscClass.Extract) fills each field of the class but its tables from the document's
' words by the samples of that field in the knowledge bases the class uses: a run of words on one
' line, as many as in the sample's value, scores a point for each of the sample's Before and Above
' words that the run has beside it in the same way (letter case aside). The run of most points
' wins, the first sample's and the first in the words' order among equals; with no point anywhere
' the field stays empty. The field takes the run's words, one blank between each, and its place.
Imports System.IO
Imports System.Xml.Linq

Namespace Cascade.InvoiceLoc

    Public Class CscKnowledgeBase
        Private ReadOnly m_oRoot As XElement

        Public ReadOnly Property FileName() As String

        Private Sub New(ByVal sFilename As String, ByVal oRoot As XElement)
            FileName = sFilename
            m_oRoot = oRoot
        End Sub

        ''' <summary>
        ''' The knowledge bases in sFolder that the class's extraction methods use, each once.
        ''' </summary>
        Public Shared Function OfClass(ByVal oClass As Project.CscClass, ByVal sFolder As String) As List(Of CscKnowledgeBase)
            Dim oList As New List(Of CscKnowledgeBase)
            For Each oLocator As Project.CscLocatorDef In oClass.Locators
                Dim oMethod As CscKBExtractionMethod = TryCast(oLocator.LocatorMethod, CscKBExtractionMethod)
                For i As Integer = 0 To If(oMethod Is Nothing, 0, oMethod.UsedKnowledgeBaseCount) - 1
                    Dim sFile As String = Path.Combine(sFolder, oMethod.UsedKnowledgeBaseName(i))
                    If Not oList.Exists(Function(k) String.Equals(k.FileName, sFile, StringComparison.OrdinalIgnoreCase)) Then oList.Add(Open(sFile, oMethod.Name))
                Next
            Next
            Return oList
        End Function

        ''' <summary>
        ''' Reads a knowledge-base file; one that is not there yet starts empty, of the given type and
        ''' algorithm (General or Specific).
        ''' </summary>
        Public Shared Function Open(ByVal sFilename As String, ByVal sType As String, Optional ByVal sAlgorithm As String = "General") As CscKnowledgeBase
            If Not File.Exists(sFilename) Then
                Return New CscKnowledgeBase(sFilename, <KnowledgeBase Type=<%= sType %> Algorithm=<%= sAlgorithm %> Owner="" Description="" LicenseProtected="false"/>)
            End If
            Dim oRoot As XElement = XDocument.Load(sFilename).Root
            If oRoot.Name <> "KnowledgeBase" Then Throw New InvalidDataException(Path.GetFileName(sFilename) & " is not a knowledge base.")
            Return New CscKnowledgeBase(sFilename, oRoot)
        End Function

        ''' <summary>
        ''' Takes in what the document teaches for its class (see the top of this file), in place of
        ''' what it taught before.
        ''' </summary>
        Public Sub Learn(ByVal oXDoc As XDoc.CscXDocument, ByVal oClass As Project.CscClass)
            Dim sDocument As String = Path.GetFullPath(oXDoc.FileName)
            m_oRoot.Elements("Sample").Where(Function(s) String.Equals(s.@Document, sDocument, StringComparison.OrdinalIgnoreCase)).Remove()
            Dim oSample = <Sample Document=<%= sDocument %> Class=<%= oClass.Name %>/>
            For Each oFieldDef As Project.CscFieldDef In oClass.Fields
                Dim oField As XDoc.CscXDocField = oXDoc.Fields.ItemByName(oFieldDef.Name)
                If oField Is Nothing OrElse oField.Text.Trim() = "" Then Continue For
                Dim oElement = <Field Name=<%= oField.Name %> Value=<%= oField.Text %>/>
                Dim oPlace As XDoc.CscXDocArea = PlaceOf(oXDoc, oField)
                If oPlace IsNot Nothing Then
                    Dim asBeside As String() = Beside(oXDoc, oPlace)
                    oElement.Add(New XAttribute("Page", oPlace.PageIndex), New XAttribute("Left", oPlace.Left), New XAttribute("Top", oPlace.Top),
                                 New XAttribute("Width", oPlace.Width), New XAttribute("Height", oPlace.Height),
                                 New XAttribute("Before", asBeside(0)), New XAttribute("Above", asBeside(1)))
                End If
                oSample.Add(oElement)
            Next
            m_oRoot.Add(oSample)
        End Sub

        ''' <summary>
        ''' The words beside a place on its page ("" for none): Before, the nearest word left of it
        ''' on its line, and Above, the nearest word over it.
        ''' </summary>
        Private Shared Function Beside(ByVal oXDoc As Project.CscXDocument, ByVal oPlace As XDoc.CscXDocArea) As String()
            Dim oPageWords = oXDoc.Words.Where(Function(w) w.PageIndex = oPlace.PageIndex)
            Dim oBefore = oPageWords.Where(Function(w) OnLine(w, oPlace) AndAlso w.Left + w.Width <= oPlace.Left).OrderByDescending(Function(w) w.Left + w.Width).FirstOrDefault()
            Dim oAbove = oPageWords.Where(Function(w) w.Top + w.Height <= oPlace.Top AndAlso w.Left < oPlace.Left + oPlace.Width AndAlso w.Left + w.Width > oPlace.Left).OrderByDescending(Function(w) w.Top + w.Height).FirstOrDefault()
            Return {If(oBefore Is Nothing, "", oBefore.Text), If(oAbove Is Nothing, "", oAbove.Text)}
        End Function

        ''' <summary>
        ''' Fills the class's fields from the document's words by the samples of the knowledge bases
        ''' (rule at the top of this file); a field the document lacks is added.
        ''' </summary>
        Public Shared Sub Extract(ByVal oXDoc As Project.CscXDocument, ByVal oClass As Project.CscClass, ByVal oKnowledgeBases As List(Of CscKnowledgeBase))
            Dim oWords As CscList(Of XDoc.CscXDocWord) = oXDoc.Words
            For Each oFieldDef As Project.CscFieldDef In oClass.Fields.Where(Function(f) f.TableModel = "")
                Dim oField As XDoc.CscXDocField = If(oXDoc.Fields.ItemByName(oFieldDef.Name), oXDoc.Fields.Create(oFieldDef.Name))
                Dim oBest As XDoc.CscXDocWord = Nothing
                Dim lBest As Integer = 0
                For Each oSample As XElement In oKnowledgeBases.SelectMany(Function(k) k.m_oRoot.<Sample>.<Field>).Where(Function(f) f.@Name = oFieldDef.Name)
                    Dim lLength As Integer = oSample.@Value.Split(CType(Nothing, Char()), StringSplitOptions.RemoveEmptyEntries).Length
                    For i As Integer = 0 To oWords.Count - lLength
                        Dim oFirst As XDoc.CscXDocWord = oWords(i)
                        Dim oRun = oWords.Skip(i).Take(lLength).ToList()
                        If lLength = 0 OrElse oFirst.PageIndex < 0 OrElse oRun.Any(Function(w) w.PageIndex <> oFirst.PageIndex OrElse Not OnLine(w, oFirst)) Then Continue For
                        Dim lTop As Integer = oRun.Min(Function(w) w.Top)
                        Dim oPlace As New XDoc.CscXDocWord With {.Text = String.Join(" ", oRun.Select(Function(w) w.Text)), .PageIndex = oFirst.PageIndex, .Left = oFirst.Left, .Top = lTop,
                                                                 .Width = oRun.Max(Function(w) w.Left + w.Width) - oFirst.Left, .Height = oRun.Max(Function(w) w.Top + w.Height) - lTop}
                        Dim asBeside As String() = Beside(oXDoc, oPlace)
                        Dim lPoints As Integer = If(Matches(oSample.@Before, asBeside(0)), 1, 0) + If(Matches(oSample.@Above, asBeside(1)), 1, 0)
                        If lPoints > lBest Then oBest = oPlace : lBest = lPoints
                    Next
                Next
                oField.Text = If(oBest Is Nothing, "", oBest.Text)
                oField.PageIndex = If(oBest Is Nothing, -1, oBest.PageIndex)
                If oBest Is Nothing Then Continue For
                oField.Left = oBest.Left
                oField.Top = oBest.Top
                oField.Width = oBest.Width
                oField.Height = oBest.Height
            Next
        End Sub

        Private Shared Function Matches(ByVal sLearned As String, ByVal sWord As String) As Boolean
            Return sLearned <> "" AndAlso String.Equals(sLearned, sWord, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' Drops what the documents of the class taught.
        ''' </summary>
        Public Sub Forget(ByVal sClassName As String)
            m_oRoot.Elements("Sample").Where(Function(s) s.@Class = sClassName).Remove()
        End Sub

        Public Sub Save()
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(FileName)))
            m_oRoot.Save(FileName)
        End Sub

        ''' <summary>
        ''' Where a field's value stands: the field's own place, else the first run of the document's
        ''' words on one line that spells the value; Nothing when it is found nowhere.
        ''' </summary>
        Public Shared Function PlaceOf(ByVal oXDoc As XDoc.CscXDocument, ByVal oField As XDoc.CscXDocField) As XDoc.CscXDocArea
            If oField.PageIndex >= 0 Then Return oField
            Dim asParts As String() = oField.Text.Split(CType(Nothing, Char()), StringSplitOptions.RemoveEmptyEntries)
            Dim oWords As CscList(Of XDoc.CscXDocWord) = oXDoc.Words
            If asParts.Length = 0 Then Return Nothing
            For i As Integer = 0 To oWords.Count - asParts.Length
                Dim oFirst As XDoc.CscXDocWord = oWords(i)
                Dim n As Integer = 0
                Do While n < asParts.Length AndAlso oWords(i + n).Text = asParts(n) AndAlso oWords(i + n).PageIndex = oFirst.PageIndex AndAlso OnLine(oWords(i + n), oFirst)
                    n += 1
                Loop
                If n < asParts.Length OrElse oFirst.PageIndex < 0 Then Continue For
                Dim oRun = oWords.Skip(i).Take(n).ToList()
                Dim lTop As Integer = oRun.Min(Function(w) w.Top)
                Dim lRight As Integer = oRun.Max(Function(w) w.Left + w.Width)
                Return New XDoc.CscXDocWord With {.Text = oField.Text, .PageIndex = oFirst.PageIndex, .Left = oFirst.Left, .Top = lTop,
                                                  .Width = lRight - oFirst.Left, .Height = oRun.Max(Function(w) w.Top + w.Height) - lTop}
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' A word is on the line of a place when its middle lies within the place's height.
        ''' </summary>
        Private Shared Function OnLine(ByVal oWord As XDoc.CscXDocArea, ByVal oPlace As XDoc.CscXDocArea) As Boolean
            Dim lMiddle As Integer = oWord.Top + oWord.Height \ 2
            Return lMiddle >= oPlace.Top AndAlso lMiddle <= oPlace.Top + oPlace.Height
        End Function
    End Class

End Namespace
