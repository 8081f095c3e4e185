Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Galtarix.KBAdmin
Imports Xunit

''' <summary>
''' The New Samples panel of the main window (ctlDocTrainingExBarCtrl) on an online-learning folder
''' written here: the new-samples database of the stand-in and its sample documents, a, b (trained)
''' and c.
''' </summary>
Partial Public Class KBAdminProjectTests

    Private ReadOnly Property OnlineLearningFolder As String
        Get
            ' All online-learning files live here: the database, the filter file and the sample
            ' documents.
            Return Path.Combine(m_sDir, "OL")
        End Get
    End Property

    ''' <summary>
    ''' The project with online learning into the folder, whose database lists the samples.
    ''' </summary>
    Private Function WriteOnlineLearningProject() As String
        ' Each sample name gets its own document files in the folder, which is why a tif and an
        ' xdc appear for each name once samples are deleted.
        Directory.CreateDirectory(OnlineLearningFolder)
        For Each sName As String In {"a", "b", "c"}
            WriteDocument(OnlineLearningFolder, sName)
        Next
        ' The database is written as XML with one TrainDoc per sample; Completed marks a sample as
        ' trained, so b is the one the default filter hides.
        Dim oDatabase = <NewSamples>
                            <TrainDoc XDCFilename="a.xdc" InsertDate="2024-05-02T09:30:00" NTUsername="alice" PageCount="1" Completed="false"/>
                            <TrainDoc XDCFilename="b.xdc" InsertDate="2024-05-03T11:00:00" NTUsername="bob" PageCount="1" Completed="true"/>
                            <TrainDoc XDCFilename="c.xdc" InsertDate="2024-05-04T15:45:00" NTUsername="carol" PageCount="1" Completed="false"/>
                        </NewSamples>
        oDatabase.Save(DatabaseFile)
        ' Builds on the two-class project from WriteProject, then adds the OnlineLearning element
        ' that points at the folder.
        Dim sFile As String = WriteProject("Credit", {"Date"})
        Dim oProject As XDocument = XDocument.Load(sFile)
        oProject.Root.Add(<OnlineLearning Enabled="true" Path=<%= OnlineLearningFolder %>/>)
        oProject.Save(sFile)
        Return sFile
    End Function

    Private ReadOnly Property DatabaseFile As String
        Get
            Return Path.Combine(OnlineLearningFolder, "MyNewSamplesDB.mdb")
        End Get
    End Property

    ''' <summary>
    ''' Opens the window on the project and shows its New Samples group, as a click on it does.
    ''' </summary>
    Private Function OpenNewSamples() As ctlDocTrainingExBarCtrl
        Dim frm As frmMain = OpenWindow(WriteOnlineLearningProject())
        ' SwitchToGroup takes a non-public enum, so the value is parsed from its member name
        ' against the type of the method's first parameter.
        Dim oSwitch As MethodInfo = GetType(frmMain).GetMethod("SwitchToGroup", BindingFlags.NonPublic Or BindingFlags.Instance)
        oSwitch.Invoke(frm, {[Enum].Parse(oSwitch.GetParameters()(0).ParameterType, "GroupNewSamples")})
        Return CType(frm.Controls.Find("CtlDocTrainingExBarCtrl1", True)(0), ctlDocTrainingExBarCtrl)
    End Function

    ''' <summary>
    ''' Runs a task of the panel, as its item in the panel does.
    ''' </summary>
    Private Shared Sub RunTask(ByVal oPanel As ctlDocTrainingExBarCtrl, ByVal sMethod As String)
        ' Invokes the named non-public, parameterless method, as clicking the task's item in the
        ' panel would.
        GetType(ctlDocTrainingExBarCtrl).GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oPanel, Nothing)
    End Sub

    Private Shared Function SampleList(ByVal oPanel As ctlDocTrainingExBarCtrl) As ListView
        Return CType(oPanel.Controls.Find("lvwSelFolder", True)(0), ListView)
    End Function

    Private Shared Function Samples(ByVal oPanel As ctlDocTrainingExBarCtrl) As String()
        ' Each listed sample becomes "name trained", for example "a.xdc no", with the second
        ' column reading yes or no.
        Return (From i In SampleList(oPanel).Items.Cast(Of ListViewItem)() Select i.Text & " " & i.SubItems(1).Text).ToArray()
    End Function

    Private Shared Function ShownDocument(ByVal oPanel As ctlDocTrainingExBarCtrl) As String
        ' The editor belongs to the form that holds the panel; only the file name of its document
        ' is returned, not the full path.
        Dim oEditor As Object = GetType(frmMain).GetProperty("CtlDocEditor1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oPanel.FindForm())
        Return Path.GetFileName(CType(oEditor, Galtarix.ProjectExtension.ctlDocEditor).XDocument.FileName)
    End Function

    <Fact>
    Public Sub ConnectListsTheUntrainedSamplesFilterOptionsChangeThemAndConnectAfterCloseListsThemAgain()
        Dim oPanel As ctlDocTrainingExBarCtrl = OpenNewSamples()
        ' Connecting opens the database and lists the samples the default filter lets through,
        ' which leaves out the completed sample b. The first listed sample is then shown.
        RunTask(oPanel, "InternalConnectNewSamplesDB")
        Assert.Equal({"a.xdc no", "c.xdc no"}, Samples(oPanel))
        Assert.Equal("a.xdc", ShownDocument(oPanel))

        ' Filter options taken with OK list the samples they let through and are kept.
        Using oBoxes As New ModalBoxes(
            Function(f)
                ' The filter dialog's checkbox sits one level down inside a container; Single
                ' throws if the dialog has none or more than one. Unticking it turns filtering
                ' off.
                f.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of CheckBox)()).Single().Checked = False
                Return DialogResult.OK
            End Function)
            oPanel.ShowFilterOptions()
        End Using
        Assert.Equal({"a.xdc no", "b.xdc yes", "c.xdc no"}, Samples(oPanel))
        ' The filter choice is written to NewSamplesFilter.xml in the folder, with Active set to
        ' "false".
        Assert.Equal("false", XDocument.Load(Path.Combine(OnlineLearningFolder, "NewSamplesFilter.xml")).Root.<FilterOption>.@Active)

        RunTask(oPanel, "InternalCloseNewSamplesDB")
        ' Closing empties the list and leaves the database closed.
        Assert.Empty(Samples(oPanel))
        Assert.False(oPanel.NewSamplesDB.IsOpen)

        RunTask(oPanel, "InternalConnectNewSamplesDB")
        Assert.Equal({"a.xdc no", "c.xdc no"}, Samples(oPanel))

        ' A folder without the database is reported and lists nothing.
        File.Delete(DatabaseFile)
        ' The handler confirms the report with OK, and Seen records the text of each box that was
        ' shown.
        Using oBoxes As New ModalBoxes(Function(f) DialogResult.OK)
            RunTask(oPanel, "InternalConnectNewSamplesDB")
            Assert.Equal({"The folder " & OnlineLearningFolder & " holds no new-samples database."}, oBoxes.Seen)
        End Using
        Assert.Empty(Samples(oPanel))
        CloseUnsaved(oPanel.FindForm())
    End Sub

    <Fact>
    Public Sub DeleteSamplesRemovesTheRowAndTheFiles()
        Dim oPanel As ctlDocTrainingExBarCtrl = OpenNewSamples()
        RunTask(oPanel, "InternalConnectNewSamplesDB")
        ' The filtered list holds a and c, so moving to the next document makes c the current
        ' sample.
        oPanel.GotoNextDoc()

        Using oBoxes As New ModalBoxes(Function(f) DialogResult.OK)
            ' Exactly one confirmation box is shown; OK lets DeleteSamples remove c from the
            ' database, from the list and from the folder.
            oPanel.DeleteSamples()
            Assert.Single(oBoxes.Seen)
        End Using
        Assert.Equal({"a.xdc no"}, Samples(oPanel))
        Assert.Equal({"a.xdc", "b.xdc"}, XDocument.Load(DatabaseFile).Root.<TrainDoc>.Select(Function(r) r.@XDCFilename))
        ' The ordinal sort puts the uppercase database name before the lowercase sample names; no
        ' filter file appears because this test never opens the filter dialog.
        Assert.Equal({"MyNewSamplesDB.mdb", "a.tif", "a.xdc", "b.tif", "b.xdc"}, Directory.GetFiles(OnlineLearningFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
        CloseUnsaved(oPanel.FindForm())
    End Sub

    <Fact>
    Public Sub AddToTrainingSetCopiesTheSampleAndMarksItTrained()
        Dim oPanel As ctlDocTrainingExBarCtrl = OpenNewSamples()
        RunTask(oPanel, "InternalConnectNewSamplesDB")
        ' Makes c, the third database row, the current sample.
        oPanel.GotoNextDoc()

        ' Every box would be cancelled, but the empty Seen proves that adding to the training set
        ' shows none.
        Using oBoxes As New ModalBoxes(Function(f) DialogResult.Cancel)
            RunTask(oPanel, "InternalAddToTrainingSet")
            Assert.Empty(oBoxes.Seen)
        End Using
        ' The sample's xdc and tif are copied into the folder of the default class, CreditNote,
        ' under TrainingSets.
        Assert.True(File.Exists(Path.Combine(m_sDir, "TrainingSets", "CreditNote", "c.xdc")))
        Assert.True(File.Exists(Path.Combine(m_sDir, "TrainingSets", "CreditNote", "c.tif")))
        ' c stays in the list and now reads yes, so the list is updated in place rather than
        ' filtered again.
        Assert.Equal({"a.xdc no", "c.xdc yes"}, Samples(oPanel))
        ' Index 2 is c's row, whose Completed attribute has been set in the database.
        Assert.Equal("true", XDocument.Load(DatabaseFile).Root.<TrainDoc>(2).@Completed)
        CloseUnsaved(oPanel.FindForm())
    End Sub

End Class
