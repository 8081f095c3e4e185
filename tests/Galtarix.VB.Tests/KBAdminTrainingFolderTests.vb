Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports Galtarix.KBAdmin
Imports Galtarix.ProjectExtension
Imports Infragistics.Win.UltraWinExplorerBar
Imports Xunit

''' <summary>
''' A training folder checked in the Knowledge Bases panel of the main window, shown by
''' ctlTrainsetFolder as frmMain joins them; the documents are written here, each with a tiny image.
''' </summary>
Partial Public Class KBAdminProjectTests

    ''' <summary>
    ''' Directory.CreateDirectory also succeeds when the folder already exists, so tests may call
    ''' this again for a folder they made earlier and get the same full path back. Every training
    ''' folder sits under m_sDir\TrainingSets\CreditNote.
    ''' </summary>
    Private Function TrainingFolder(ByVal sFolder As String) As String
        Return Directory.CreateDirectory(Path.Combine(m_sDir, "TrainingSets", "CreditNote", sFolder)).FullName
    End Function

    ''' <summary>
    ''' Each document is a pair: an 8×8 TIFF and an .xdc that names the TIFF as its source file. The
    ''' xdc's Date field holds the document's name, so every document can be told apart.
    ''' </summary>
    Private Shared Sub WriteDocument(ByVal sFolder As String, ByVal sName As String)
        Dim sImage As String = Path.Combine(sFolder, sName & ".tif")
        Using oBitmap As New Bitmap(8, 8)
            oBitmap.Save(sImage, ImageFormat.Tiff)
        End Using
        ' FileName is set before Save, so Save writes beside the image under the same base name.
        Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocumentClass With {.FileName = Path.Combine(sFolder, sName & ".xdc")}
        oXDoc.CDoc.SourceFiles.AppendFile(sImage, "TIFF")
        oXDoc.Fields.Create("Date").Text = sName
        oXDoc.Save()
    End Sub

    ''' <summary>
    ''' Checks the folder's item in the panel, as a click does; returns the item.
    ''' </summary>
    Private Shared Function CheckFolder(ByVal frm As frmMain, ByVal sFolder As String) As UltraExplorerBarItem
        ' Find searches nested controls too. Indexing (0) throws when no control has this name, so
        ' a missing panel fails the test at this point.
        Dim oBar As UltraExplorerBar = CType(frm.Controls.Find("uebKnowledge", True)(0), UltraExplorerBar)
        ' Panel items are keyed "TrainFolder_" followed by the folder name.
        Dim oItem As UltraExplorerBarItem = oBar.Groups("KnowledgeGroups").Items("TrainFolder_" & sFolder)
        oItem.Checked = True
        Return oItem
    End Function

    Private Shared Function TrainsetFolder(ByVal frm As frmMain) As ctlTrainsetFolder
        Return CType(frm.Controls.Find("CtlTrainsetFolder1", True)(0), ctlTrainsetFolder)
    End Function

    <Fact>
    Public Sub CheckedTrainingFolderListsItsDocumentsAndStepsThroughThem()
        Dim sFolder As String = TrainingFolder("Batch1")
        ' The documents are written out of order (c, a, b) so the assertions below can show that
        ' the panel lists them by name.
        For Each sName As String In {"c", "a", "b"}
            WriteDocument(sFolder, sName)
        Next
        Dim frm As frmMain = OpenWindow(WriteProject("Credit", {"Date"}))
        ' "d" is written after the window opens and is still counted (4 below), so the folder is
        ' read when its item is checked, not at start-up.
        WriteDocument(sFolder, "d")

        Dim oItem As UltraExplorerBarItem = CheckFolder(frm, "Batch1")
        Dim oFolder As IDocFolder = TrainsetFolder(frm)
        Assert.Equal("Batch1 (4)", oItem.Text)
        Dim oDetails As UltraExplorerBarItemsCollection = CType(frm.Controls.Find("uebKnowledge", True)(0), UltraExplorerBar).Groups("Details").Items
        Assert.Equal({True, False}, {oDetails("Valid").Visible, oDetails("Invalid").Visible})
        Assert.Equal(4, oFolder.GetDocCount())
        ' Index 0 is a.xdc although c was written first: the list is sorted a, b, c, d.
        Assert.Equal(0, oFolder.GetCurrentDocIndex())
        Assert.Equal(Path.Combine(sFolder, "a.xdc"), oFolder.GetCurrentXDocFilename())
        Assert.False(Tool(frm, "Previous Document").SharedProps.Enabled)
        Assert.True(Tool(frm, "Next Document").SharedProps.Enabled)

        ' At the first document, Previous does nothing. Four Next calls from index 0 stop at the
        ' last index, 3, not 4.
        oFolder.GotoPrevDoc()
        Assert.Equal(0, oFolder.GetCurrentDocIndex())
        For i As Integer = 1 To 4
            oFolder.GotoNextDoc()
        Next
        Assert.Equal(3, oFolder.GetCurrentDocIndex())
        Assert.Equal(Path.Combine(sFolder, "d.xdc"), oFolder.GetCurrentXDocFilename())
        Assert.False(Tool(frm, "Next Document").SharedProps.Enabled)
        oFolder.GotoPrevDoc()
        Assert.Equal(Path.Combine(sFolder, "c.xdc"), oFolder.GetCurrentXDocFilename())
        Assert.True(Tool(frm, "Previous Document").SharedProps.Enabled)
        Assert.True(Tool(frm, "Next Document").SharedProps.Enabled)

        ' Refresh lists a new document and stays on the current one.
        WriteDocument(sFolder, "0")
        ' "0" sorts before "a", so the list becomes 0, a, b, c, d. The current document c moves
        ' from index 2 to index 3: the position follows the document.
        CType(oFolder, IRefresh).Refresh()
        Assert.Equal("Batch1 (5)", oItem.Text)
        Assert.Equal(3, oFolder.GetCurrentDocIndex())
        Assert.Equal(Path.Combine(sFolder, "c.xdc"), oFolder.GetCurrentXDocFilename())
        frm.Close()
    End Sub

    <Fact>
    Public Sub FolderWithoutDocumentsHasNoCurrentDocument()
        WriteDocument(TrainingFolder("Batch1"), "a")
        TrainingFolder("Empty")
        Dim frm As frmMain = OpenWindow(WriteProject("Credit", {"Date"}))
        ' Batch1 is checked first so that checking Empty switches away from a folder that has a
        ' current document.
        CheckFolder(frm, "Batch1")

        Dim oItem As UltraExplorerBarItem = CheckFolder(frm, "Empty")
        Dim oFolder As ctlTrainsetFolder = TrainsetFolder(frm)
        Assert.Equal("Empty (0)", oItem.Text)
        Assert.Equal(0, oFolder.GetDocCount())
        ' On an empty folder, Next leaves the index at -1, the filename empty and the page count
        ' 0.
        oFolder.GotoNextDoc()
        Assert.Equal(-1, oFolder.GetCurrentDocIndex())
        Assert.Equal("", oFolder.GetCurrentXDocFilename())
        Assert.False(oFolder.HaveCurrentDocument)
        Assert.Equal(0, oFolder.GetPageCount())
        Assert.False(Tool(frm, "Next Document").SharedProps.Enabled)
        frm.Close()
    End Sub

End Class
