Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Galtarix.KBAdmin
Imports Infragistics.Win.UltraWinExplorerBar
Imports Xunit

''' <summary>
''' The training jobs of KBAdmin's main window on folder trees written here: the training-folder
''' tasks of the Knowledge Bases panel, Train Project into the knowledge-base file of the engine
''' stand-in, and the class chosen for extraction training.
''' </summary>
Partial Public Class KBAdminProjectTests

    Private Shared Function KnowledgePanel(ByVal frm As frmMain) As ctlKnowledgeBaseExBarCtrl
        Return CType(frm.Controls.Find("CtlKnowledgeBaseExBarCtrl1", True)(0), ctlKnowledgeBaseExBarCtrl)
    End Function

    Private Shared Function FolderItems(ByVal frm As frmMain) As UltraExplorerBarItemsCollection
        Return CType(frm.Controls.Find("uebKnowledge", True)(0), UltraExplorerBar).Groups("KnowledgeGroups").Items
    End Function

    ''' <summary>
    ''' Types the name into the panel's in-place editor and presses Enter, as a person renaming.
    ''' </summary>
    Private Shared Sub TypeName(ByVal frm As frmMain, ByVal sName As String)
        Dim oEditor As TextBox = frm.Controls.Find("uebKnowledge", True)(0).Controls.OfType(Of TextBox)().Single(Function(t) t.Visible)
        oEditor.Text = sName
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oEditor, {New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>
    ''' Closes the window, not saving the project when asked.
    ''' </summary>
    Private Shared Sub CloseUnsaved(ByVal frm As frmMain)
        Using oBoxes As New ModalBoxes(Function(f) DialogResult.No)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TrainingFolderTasksChangeTheFolderTreeAndTheClass()
        Dim frm As frmMain = OpenWindow(WriteProject("Credit", {"Date"}))
        Dim oPanel As ctlKnowledgeBaseExBarCtrl = KnowledgePanel(frm)
        CheckFolder(frm, "Batch1")

        ' New Training Folder, named in place.
        oPanel.OnNewTrainingFolder()
        TypeName(frm, "Spring")
        Assert.True(Directory.Exists(TrainingFolder("Spring")))
        Assert.False(Directory.Exists(Path.Combine(m_sDir, "TrainingSets", "CreditNote", "NewTrainingFolder")))
        Assert.Equal("Spring", TrainsetFolder(frm).TrainingFolder)

        ' Rename: the folder moves and is shown under its new name, with its counter.
        WriteDocument(TrainingFolder("Spring"), "a")
        oPanel.OnRenameTrainingFolder()
        TypeName(frm, "Summer")
        Assert.False(Directory.Exists(Path.Combine(m_sDir, "TrainingSets", "CreditNote", "Spring")))
        Assert.Equal("Summer", TrainsetFolder(frm).TrainingFolder)
        Assert.Equal("Summer (1)", FolderItems(frm)("TrainFolder_Summer").Text)

        ' Set as Default changes the class and marks the project modified.
        oPanel.OnSetDefaultTrainingFolder()
        Assert.Equal("Summer", modMain.m_oExtrTrainClass.DefaultTrainingFolder)
        Assert.EndsWith("*", frm.Text)

        ' Exclude and Include write and remove the marker.
        Dim sMarker As String = Path.Combine(TrainingFolder("Summer"), "TrainingExclude.lck")
        oPanel.OnExcludeFolderFromTraining(True)
        Assert.True(File.Exists(sMarker))
        Assert.True(oPanel.IsExcluded)
        oPanel.OnExcludeFolderFromTraining(False)
        Assert.False(File.Exists(sMarker))

        ' Delete, after the question: the default goes back to the class's base folder.
        Using oBoxes As New ModalBoxes(Function(f) DialogResult.Yes)
            oPanel.OnDeleteTrainingFolder()
            Assert.Single(oBoxes.Seen)
        End Using
        Assert.False(Directory.Exists(Path.Combine(m_sDir, "TrainingSets", "CreditNote", "Summer")))
        Assert.Equal("", modMain.m_oExtrTrainClass.DefaultTrainingFolder)
        Assert.False(FolderItems(frm).Exists("TrainFolder_Summer"))
        Assert.Equal("", TrainsetFolder(frm).TrainingFolder)
        CloseUnsaved(frm)
    End Sub

    <Fact>
    Public Sub RefreshTrainingSetListsNewFoldersAndKeepsTheCheckedOneWhileItIsThere()
        Dim frm As frmMain = OpenWindow(WriteProject("Credit", {"Date"}))
        Dim oItem As UltraExplorerBarItem = CheckFolder(frm, "Batch1")
        TrainingFolder("Batch2")

        KnowledgePanel(frm).OnRefreshTrainingSet()
        Assert.True(FolderItems(frm).Exists("TrainFolder_Batch2"))
        Assert.True(FolderItems(frm)("TrainFolder_Batch1").Checked)
        Assert.Equal("Batch1", TrainsetFolder(frm).TrainingFolder)

        ' A checked folder gone from the disk leaves the default folder checked.
        Directory.Delete(TrainingFolder("Batch1"))
        KnowledgePanel(frm).OnRefreshTrainingSet()
        Assert.False(FolderItems(frm).Exists("TrainFolder_Batch1"))
        Assert.True(FolderItems(frm)("TrainFolder_").Checked)
        Assert.Equal("", TrainsetFolder(frm).TrainingFolder)
        frm.Close()
    End Sub

    ''' <summary>
    ''' A document of the Invoice class whose words read "Total: &lt;sTotal&gt; EUR".
    ''' </summary>
    Private Shared Sub WriteInvoice(ByVal sFolder As String, ByVal sName As String, ByVal sTotal As String)
        Directory.CreateDirectory(sFolder)
        Dim oXDoc = <XDocument>
                        <Representation>
                            <Word Text="Total:" Page="0" Left="40" Top="300" Width="80" Height="20"/>
                            <Word Text=<%= sTotal %> Page="0" Left="140" Top="300" Width="60" Height="20"/>
                            <Word Text="EUR" Page="0" Left="220" Top="300" Width="40" Height="20"/>
                        </Representation>
                        <Field Name="Total" Text=<%= sTotal %>/>
                    </XDocument>
        oXDoc.Save(Path.Combine(sFolder, sName & ".xdc"))
    End Sub

    <Fact>
    Public Sub TrainProjectTeachesTheKnowledgeBaseEveryDocumentOutsideExcludedFolders()
        Dim sBase As String = Path.Combine(m_sDir, "TrainingSets", "Invoice")
        WriteInvoice(sBase, "a", "12.50")
        WriteInvoice(Path.Combine(sBase, "Batch1"), "b", "7.00")
        WriteInvoice(Path.Combine(sBase, "Batch2"), "c", "3.10")
        File.WriteAllText(Path.Combine(sBase, "Batch2", "TrainingExclude.lck"), "")
        Dim frm As frmMain = OpenWindow(WriteProject("Credit", {"Date"}))
        Dim sKnowledgeBase As String = Path.Combine(m_sDir, "KnowledgeBases", "amounts.kba")
        Dim oTrainProject As MethodInfo = GetType(frmMain).GetMethod("TrainProject", BindingFlags.NonPublic Or BindingFlags.Instance)

        oTrainProject.Invoke(frm, Nothing)
        Dim oRoot As XElement = XDocument.Load(sKnowledgeBase).Root
        Assert.Equal("GerAmounts", oRoot.@Type)
        Assert.Equal({"a.xdc", "b.xdc"}, oRoot.<Sample>.Select(Function(s) Path.GetFileName(s.@Document)).OrderBy(Function(s) s))
        Dim oField As XElement = oRoot.<Sample>.First(Function(s) s.@Document.EndsWith("a.xdc")).<Field>.Single()
        Assert.Equal({"Total", "12.50", "Total:", "140"}, {oField.@Name, oField.@Value, oField.@Before, oField.@Left})

        ' Training again replaces what the class taught: the included folder counts once more.
        File.Delete(Path.Combine(sBase, "Batch2", "TrainingExclude.lck"))
        oTrainProject.Invoke(frm, Nothing)
        Dim oInfo As New Galtarix.Cascade.Project.CscKnowledgeBaseInfoClass
        oInfo.LoadInfo(sKnowledgeBase)
        Assert.Equal(3, oInfo.DocumentCount)
        CloseUnsaved(frm)
    End Sub

    <Fact>
    Public Sub ClassChosenForExtractionTrainingIsTheOneThePanelsShow()
        TrainingFolder("Batch1")
        Directory.CreateDirectory(Path.Combine(m_sDir, "TrainingSets", "Invoice", "Spring"))
        Dim frm As frmMain = OpenWindow(WriteProject("Credit", {"Date"}))
        Dim oOnSelectClass As MethodInfo = GetType(frmMain).GetMethod("OnSelectClassForExtractionTraining", BindingFlags.NonPublic Or BindingFlags.Instance)

        Using oBoxes As New ModalBoxes(
            Function(f)
                f.Controls.OfType(Of ComboBox)().Single().SelectedItem = "Invoice"
                Return DialogResult.OK
            End Function)
            oOnSelectClass.Invoke(frm, Nothing)
        End Using
        Assert.Equal("Invoice", modMain.m_oExtrTrainClass.Name)
        Assert.EndsWith(": Invoice", FolderItems(frm)("TrainClass").Text)
        Assert.True(FolderItems(frm).Exists("TrainFolder_Spring"))
        Assert.False(FolderItems(frm).Exists("TrainFolder_Batch1"))
        Assert.True(FolderItems(frm)("KnowledgeBases").Checked)

        ' For a class name the project does not hold, OK with no class chosen chooses none.
        Dim oProject As New Galtarix.Cascade.Project.CscProjectClass
        oProject.Load(Path.Combine(m_sDir, "Credit.fpr"))
        Using oBoxes As New ModalBoxes(Function(f) DialogResult.OK)
            Assert.Null(New dlgSelectForExtractionTraining().GetExtractionClass(frm, oProject, "Receipt", False))
        End Using
        CloseUnsaved(frm)
    End Sub

End Class
