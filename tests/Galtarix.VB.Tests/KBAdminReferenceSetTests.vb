Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.KBAdmin
Imports Xunit

''' <summary>
''' Reference sets in KBAdmin's main window: documents read, classified and extracted through the
''' engine stand-ins, compared with their reference values on the fields chosen in Test Settings,
''' and the settings kept in RefSettings.xml beside the project. The scans (a tiny image, the text
''' file the reading stand-in takes the words from, the document) are written here.
''' </summary>
Partial Public Class KBAdminProjectTests

    ''' <summary>
    ''' The knowledge base of the Invoice class: one sample whose Total stood right of "Total:" and
    ''' under "Amount".
    ''' </summary>
    Private Sub WriteKnowledgeBase()
        ' The one sample is an Invoice whose Total of 9.99 came right after "Total:" and below
        ' "Amount"; a new document with the same layout has its Total found there.
        Dim oKB = <KnowledgeBase Type="GerAmounts" Algorithm="General">
                      <Sample Document="t.xdc" Class="Invoice"><Field Name="Total" Value="9.99" Page="0" Before="Total:" Above="Amount"/></Sample>
                  </KnowledgeBase>
        oKB.Save(Path.Combine(m_sDir, "KnowledgeBases", "amounts.kba"))
    End Sub

    ''' <summary>
    ''' A scan without words: its image, the text beside it and the document with the given
    ''' reference values ("Name=Value").
    ''' </summary>
    Private Shared Sub WriteScan(ByVal sFolder As String, ByVal sName As String, ByVal sText As String, ParamArray asFields As String())
        ' CreateDirectory returns the folder's DirectoryInfo, so the folder is created and the
        ' image path built in one step; the image is a blank 8 by 8 TIFF.
        Dim sImage As String = Path.Combine(Directory.CreateDirectory(sFolder).FullName, sName & ".tif")
        Using oBitmap As New Bitmap(8, 8)
            oBitmap.Save(sImage, ImageFormat.Tiff)
        End Using
        ' The words are taken from this text file, which has the image's name and the extension
        ' txt; they come out split on whitespace, line by line.
        File.WriteAllText(Path.ChangeExtension(sImage, ".txt"), sText)
        ' The document sits next to the image with the extension xdc, has the image as its only
        ' source file, and gets one field for each "Name=Value" pair.
        Dim oXDoc As New CscXDocumentClass With {.FileName = Path.ChangeExtension(sImage, ".xdc")}
        oXDoc.CDoc.SourceFiles.AppendFile(sImage, "TIFF")
        For Each sField As String In asFields
            oXDoc.Fields.Create(sField.Split("="c)(0)).Text = sField.Split("="c)(1)
        Next
        oXDoc.Save()
    End Sub

    Private Shared Function RefSetPanel(ByVal frm As frmMain) As ctlReferenceSetExBarCtrl
        Return CType(frm.Controls.Find("CtlReferenceSetExBarCtrl1", True)(0), ctlReferenceSetExBarCtrl)
    End Function

    Private Shared Function Descendants(ByVal oParent As Control) As IEnumerable(Of Control)
        ' Yields each child and then all of that child's descendants, depth first.
        Return oParent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    Private Shared Sub Run(ByVal frm As frmMain, ByVal sMethod As String, ParamArray aArgs As Object())
        Dim oMethod As MethodInfo = GetType(frmMain).GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance)
        ' A lone Integer argument is turned into the enum type of the method's first parameter, so
        ' callers can pass a group by its numeric value.
        If aArgs.Length = 1 AndAlso TypeOf aArgs(0) Is Integer Then aArgs(0) = [Enum].ToObject(oMethod.GetParameters()(0).ParameterType, aArgs(0))
        oMethod.Invoke(frm, aArgs)
    End Sub

    ''' <summary>
    ''' Test Settings with exactly the given fields ticked, confirmed with OK.
    ''' </summary>
    Private Shared Sub CompareFields(ByVal frm As frmMain, ParamArray asFields As String())
        Using oBoxes As New ModalBoxes(
            Function(f)
                ' Every field is ticked or unticked, so exactly the named fields end up compared.
                Dim oList As CheckedListBox = CType(f.Controls.Find("chklbFields", True)(0), CheckedListBox)
                For i As Integer = 0 To oList.Items.Count - 1
                    oList.SetItemChecked(i, asFields.Contains(CStr(oList.Items(i))))
                Next
                Return DialogResult.OK
            End Function)
            Run(frm, "OnReferenceSettings")
        End Using
    End Sub

    <Fact>
    Public Sub ExtractDocumentReadsTheWordsChoosesTheClassAndFillsItsFields()
        Dim sFile As String = WriteProject("Ref", {"Total", "Date"})
        WriteKnowledgeBase()
        Dim sFolder As String = Path.Combine(m_sDir, "Scans")
        ' inv has the class name Invoice and "Total:" 12.50 below "Amount", matching the knowledge
        ' base sample; note has neither.
        WriteScan(sFolder, "inv", "Invoice   Amount" & vbLf & "Total:    12.50" & vbLf & "Tax:      2.00")
        WriteScan(sFolder, "note", "Tax:      2.00")
        Dim frm As frmMain = OpenWindow(sFile)
        ' A separate project object, loaded from the same file, is handed to ExtractDocument
        ' together with the document.
        Dim oProject As New CscProjectClass
        oProject.Load(sFile)
        Dim oXDoc As New CscXDocumentClass
        Dim sClass As String = Nothing

        oXDoc.Load(Path.Combine(sFolder, "inv.xdc"))
        ' sClass is passed by reference and receives the name of the class found among the words.
        frm.ExtractDocument(oXDoc, oProject, sClass)
        Assert.Equal("Invoice", sClass)
        Dim oTotal As CscXDocField = oXDoc.Fields.ItemByName("Total")
        Assert.Equal({"12.50", "120", "24"}, {oTotal.Text, CStr(oTotal.Left), CStr(oTotal.Top)})
        ' Loading the file again shows that the words read during extraction were saved into the
        ' document file.
        oXDoc.Load(Path.Combine(sFolder, "inv.xdc"))
        Assert.Equal({"Invoice", "Amount", "Total:", "12.50", "Tax:", "2.00"}, oXDoc.Words.Select(Function(w) w.Text))

        ' No class name among the words: the default class, here the one trained, which uses no
        ' knowledge base, so its fields stay empty.
        oXDoc.Load(Path.Combine(sFolder, "note.xdc"))
        frm.ExtractDocument(oXDoc, oProject, sClass)
        ' When no class name is found, sClass is empty and the classification result holds only
        ' class ID 2, the default class.
        Assert.Equal("", sClass)
        Assert.Equal({2}, oXDoc.ClassificationResult.FinalClassIds)
        Assert.Equal("", oXDoc.Fields.ItemByName("Total").Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ReferenceFolderIsExtractedAndComparedOnTheFieldsChosenInTestSettings()
        WriteKnowledgeBase()
        Dim sFolder As String = Path.Combine(m_sDir, "Reference")
        ' a's reference Total matches the 12.50 on its scan; b's reference of 99.00 differs from
        ' the 7.00 on its scan.
        WriteScan(sFolder, "a", "Invoice   Amount" & vbLf & "Total:    12.50", "Total=12.50", "Date=2024-01-05")
        WriteScan(sFolder, "b", "Invoice   Amount" & vbLf & "Total:    7.00", "Total=99.00", "Date=2024-01-06")
        Dim frm As frmMain = OpenWindow(WriteProject("Ref", {"Total", "Date"}))
        Dim oPanel As ctlReferenceSetExBarCtrl = RefSetPanel(frm)
        Dim oList As ListView = CType(oPanel.Controls.Find("lvwSelFolder", True)(0), ListView)
        ' The numeric group value is converted to the window's group enum by Run.
        Run(frm, "SwitchToGroup", 1)
        ' Only Total is ticked, so Date is read but not compared.
        CompareFields(frm, "Total")
        oPanel.DisplayReferenceFolder(sFolder, False)

        ' Both read and extracted: a's Total as its reference value (its Date, emptied by the
        ' reading, is not compared), b's Total other than its own.
        Run(frm, "ExtractCurrentFolder")
        ' After extraction a and b show different icons; b gets a's icon once its reference value
        ' matches.
        Assert.Equal({9, 8}, oList.Items.Cast(Of ListViewItem).Select(Function(i) i.ImageIndex))
        Assert.Equal("Invoice", oList.Items(1).SubItems(1).Text)
        ' The panel's current reference document is b, the last one extracted; its Total holds the
        ' reference value and is marked incorrect.
        Dim oTotal As clsRefDocument.clsFieldData = oPanel.RefDocument.GetFieldData("Total")
        Assert.Equal({"99.00", "RefFieldStateIncorrect"}, {oTotal.Value, oTotal.FieldState.ToString()})
        ' Date was left out in Test Settings, so it is not compared.
        Assert.Equal(clsRefDocument.RefFieldState.RefFieldStateNoCompare, oPanel.RefDocument.GetFieldData("Date").FieldState)

        ' b's reference value edited to what is extracted, then b extracted again.
        Using oBoxes As New ModalBoxes(
            Function(f)
                ' In the edit dialog's first grid, the Total row's value cell is set and the
                ' dialog's Save button is clicked before the dialog is confirmed.
                Dim oGrid As DataGridView = Descendants(f).OfType(Of DataGridView)().First()
                oGrid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = "Total").Cells(1).Value = "7.00"
                Descendants(f).OfType(Of Button)().First(Function(b) b.Text = "&Save").PerformClick()
                Return DialogResult.OK
            End Function)
            ' Opens the edit dialog for the current document in Reference mode.
            CType(frm.Controls.Find("CtlReferenceSet1", True)(0), ctlReferenceSet).EditDocument(Galtarix.ProjectExtension.dlgEditDocument.eEditMode.Reference)
        End Using
        ' Only the current document, b, is extracted again, and now it matches.
        Run(frm, "ExtractCurrentDocument")
        Assert.Equal(9, oList.Items(1).ImageIndex)
        Assert.Equal("7.00", oPanel.RefDocument.GetFieldData("Total").Value)
        frm.Close()
    End Sub

    <Fact>
    Public Sub EditDialogHasTheProgramReadADocumentWithoutWordsSoItsTypedReferenceValueOutlivesExtraction()
        WriteKnowledgeBase()
        Dim sFolder As String = Path.Combine(m_sDir, "Reference")
        WriteScan(sFolder, "a", "Invoice   Amount" & vbLf & "Total:    12.50")
        Dim frm As frmMain = OpenWindow(WriteProject("Ref", {"Total", "Date"}))
        Run(frm, "SwitchToGroup", 1)
        RefSetPanel(frm).DisplayReferenceFolder(sFolder, False)
        Using oBoxes As New ModalBoxes(
            Function(f)
                ' A Date reference value is typed for a document that has not been read yet.
                Dim oGrid As DataGridView = Descendants(f).OfType(Of DataGridView)().First()
                oGrid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = "Date").Cells(1).Value = "2024-01-05"
                Descendants(f).OfType(Of Button)().First(Function(b) b.Text = "&Save").PerformClick()
                Return DialogResult.OK
            End Function)
            CType(frm.Controls.Find("CtlReferenceSet1", True)(0), ctlReferenceSet).EditDocument(Galtarix.ProjectExtension.dlgEditDocument.eEditMode.Reference)
        End Using
        Dim oXDoc As New CscXDocumentClass
        oXDoc.Load(Path.Combine(sFolder, "a.xdc"))
        ' The words in the file show that the dialog had the program read the document before
        ' saving the typed value.
        Assert.Equal({"Invoice", "Amount", "Total:", "12.50"}, oXDoc.Words.Select(Function(w) w.Text))

        Run(frm, "ExtractCurrentDocument")
        oXDoc.Load(Path.Combine(sFolder, "a.xdc"))
        ' Extraction leaves the typed Date reference value in place.
        Assert.Equal("2024-01-05", oXDoc.Fields.ItemByName("Date").Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ReferenceSettingsKeepTheComparedFieldsAndTheTenLastFoldersOverAProjectLoad()
        Dim sFile As String = WriteProject("Ref", {"Total", "Date"})
        ' Eleven folders, one more than the reference settings keep.
        Dim asFolders As String() = Enumerable.Range(0, 11).Select(Function(i) Path.Combine(m_sDir, "Set" & i)).ToArray()
        For Each sFolder As String In asFolders
            WriteScan(sFolder, "a", "Invoice")
        Next
        Dim frm As frmMain = OpenWindow(sFile)
        ' Showing 0 to 10 and then 3 again gives 3, 10, 9, 8, 7, 6, 5, 4, 2, 1, with 0 dropped as
        ' the eleventh.
        For Each i As Integer In {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 3}
            RefSetPanel(frm).DisplayReferenceFolder(asFolders(i), False)
        Next
        ' Only Date is ticked for comparison.
        CompareFields(frm, "Date")

        ' Loading the project again saves the reference settings to RefSettings.xml next to the
        ' project and reads them back.
        LoadProject(frm, sFile, False)
        Dim oSettings As clsReferenceSettings = RefSetPanel(frm).ReferenceSettings
        Assert.True(File.Exists(Path.Combine(m_sDir, "RefSettings.xml")))
        Assert.Equal({True, False}, {oSettings.FieldItemByName("Date").UseForCompare, oSettings.FieldItemByName("Total").UseForCompare})
        Dim asExpected As String() = {3, 10, 9, 8, 7, 6, 5, 4, 2, 1}.Select(Function(i) asFolders(i)).ToArray()
        ' The settings' default indexer returns the stored folder at each position, newest first.
        Assert.Equal(asExpected, Enumerable.Range(0, oSettings.LastRefFolderCount).Select(Function(i) oSettings(i)))
        Dim oTree As TreeView = CType(RefSetPanel(frm).Controls.Find("tvwDocFolder", True)(0), TreeView)
        ' The tree's first node is skipped; the nodes after it list the recent folders in the same
        ' order.
        Assert.Equal(asExpected, oTree.Nodes.Cast(Of TreeNode).Skip(1).Select(Function(n) n.Text))
        frm.Close()
    End Sub

End Class
