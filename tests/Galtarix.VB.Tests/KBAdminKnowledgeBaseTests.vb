Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.KBAdmin
Imports Infragistics.Win.UltraWinExplorerBar
Imports Xunit

''' <summary>
''' The knowledge-base list of KBAdmin's main window (ctlKnowledgeBaseDef) over knowledge-base files of
''' the engine stand-in written here, for a class whose amount, date and order methods use them.
''' </summary>
Partial Public Class KBAdminProjectTests

    ''' <summary>
    ''' A project whose default class Invoice has the three extraction methods, amounts.kba used;
    ''' with the class's training folder.
    ''' </summary>
    Private Function WriteKnowledgeBaseProject() As String
        ' The project is saved as Invoices.fpr under m_sDir. Only the Amounts locator names a
        ' KnowledgeBase element, so amounts.kba is the one file its class uses when the window
        ' opens.
        Dim sFile As String = Path.Combine(m_sDir, "Invoices.fpr")
        Dim oProject = <Project DefaultClassId="1">
                           <Class ID="1" Name="Invoice" Base="true">
                               <Field Name="Total"/>
                               <Locator Name="Amounts" Method="GerAmounts"><KnowledgeBase Name="amounts.kba"/></Locator>
                               <Locator Name="Dates" Method="GerDates"/>
                               <Locator Name="Orders" Method="GerOrder"/>
                           </Class>
                       </Project>
        oProject.Save(sFile)
        ' The class's training folder, TrainingSets/Invoice, is created empty beside the project
        ' file.
        Directory.CreateDirectory(Path.Combine(m_sDir, "TrainingSets", "Invoice"))
        Return sFile
    End Function

    Private Sub WriteKnowledgeBase(ByVal sName As String, ByVal sType As String, ByVal sAlgorithm As String, ByVal bProtected As Boolean, ByVal nSamples As Integer)
        ' The head carries type, algorithm, owner and protection. LicenseProtected is written as
        ' lowercase "true" or "false" text, and Description is left empty.
        Dim oRoot = <KnowledgeBase Type=<%= sType %> Algorithm=<%= sAlgorithm %> Owner="Finance" Description="" LicenseProtected=<%= If(bProtected, "true", "false") %>/>
        ' One Sample element per count, named d1.xdc, d2.xdc and so on; nSamples 0 leaves the head
        ' with no children.
        For i As Integer = 1 To nSamples
            oRoot.Add(<Sample Document=<%= "d" & i & ".xdc" %> Class="Invoice"/>)
        Next
        ' This method creates no KnowledgeBases folder, so that folder must already exist under
        ' m_sDir before Save is called.
        oRoot.Save(Path.Combine(m_sDir, "KnowledgeBases", sName))
    End Sub

    ''' <summary>
    ''' The three readable knowledge bases and an unreadable one, as in the list.
    ''' </summary>
    Private Sub WriteKnowledgeBases()
        ' Each type matches one of the project's methods. amounts.kba is unprotected with 2
        ' samples, dates.kbi is protected with none, and orders.kbo has one. broken.kbi is plain
        ' text, so its head cannot be read as XML.
        WriteKnowledgeBase("amounts.kba", "GerAmounts", "General", False, 2)
        WriteKnowledgeBase("dates.kbi", "GerDates", "Specific", True, 0)
        WriteKnowledgeBase("orders.kbo", "GerOrder", "General", False, 1)
        File.WriteAllText(Path.Combine(m_sDir, "KnowledgeBases", "broken.kbi"), "not a knowledge base")
    End Sub

    Private Shared Function KnowledgeBaseList(ByVal frm As frmMain) As ListView
        ' searchAllChildren True searches nested containers, and indexing (0) throws when no
        ' control has that name.
        Return CType(frm.Controls.Find("lviewKnowledgeBases", True)(0), ListView)
    End Function

    Private Shared Function Row(ByVal frm As frmMain, ByVal sName As String) As ListViewItem
        ' SingleOrDefault gives Nothing when no row has that text, which the deletion test checks.
        ' Two rows with the same text would throw.
        Return KnowledgeBaseList(frm).Items.Cast(Of ListViewItem)().SingleOrDefault(Function(i) i.Text = sName)
    End Function

    ''' <summary>
    ''' The knowledge bases that the class's extraction method of that type uses.
    ''' </summary>
    Private Shared Function UsedKnowledgeBases(ByVal sMethod As String) As String()
        ' The method's list is read from modMain's shared training class, so it reflects ticks
        ' made in the window before any save. Every locator method is cast, and Single needs
        ' exactly one method with that name.
        Dim oMethod As CscKBExtractionMethod = modMain.m_oExtrTrainClass.Locators.Select(Function(l) CType(l.LocatorMethod, CscKBExtractionMethod)).Single(Function(m) m.Name = sMethod)
        ' Names are read by index from 0 to UsedKnowledgeBaseCount - 1.
        Return Enumerable.Range(0, oMethod.UsedKnowledgeBaseCount).Select(Function(i) oMethod.UsedKnowledgeBaseName(i)).ToArray()
    End Function

    <Fact>
    Public Sub KnowledgeBaseListShowsEveryFileOfTheFolderWithWhatItsHeadSays()
        WriteKnowledgeBases()
        Dim frm As frmMain = OpenWindow(WriteKnowledgeBaseProject())

        ' Rows are expected in name order, and the unreadable file is listed too.
        Assert.Equal({"amounts.kba", "broken.kbi", "dates.kbi", "orders.kbo"}, KnowledgeBaseList(frm).Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        ' Columns are checked by index: 1 protection, 3 sample count, 4 the text shown as Amounts
        ' here, 5 algorithm, 6 owner.
        Assert.Equal({"Not protected", "2", "Amounts", "General", "Finance"}, {1, 3, 4, 5, 6}.Select(Function(c) Row(frm, "amounts.kba").SubItems(c).Text))
        Assert.Equal({"Protected, no activation code", "0", "Invoice dates", "Specific"}, {1, 3, 4, 5}.Select(Function(c) Row(frm, "dates.kbi").SubItems(c).Text))
        ' Only amounts.kba is ticked, because only the Amounts locator names it in the project.
        Assert.Equal({True, False, False, False}, KnowledgeBaseList(frm).Items.Cast(Of ListViewItem)().Select(Function(i) i.Checked))

        ' The unreadable file: its samples unknown, what went wrong under Type and in the details.
        Dim oBroken As ListViewItem = Row(frm, "broken.kbi")
        Assert.Equal("?", oBroken.SubItems(3).Text)
        ' Selecting the row fills the Details group of the explorer bar, whose Description item
        ' must match column 4.
        oBroken.Selected = True
        Dim oDetails As UltraExplorerBarItemsCollection = CType(frm.Controls.Find("uebKnowledge", True)(0), UltraExplorerBar).Groups("Details").Items
        Assert.Equal("Invalid", oDetails("State").Text)
        Assert.Equal(oBroken.SubItems(4).Text, oDetails("Description").Text)
        Assert.NotEqual("", oDetails("Description").Text)

        ' A click on the Owner header sorts by it, the unreadable file with no owner first.
        GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(KnowledgeBaseList(frm), {New ColumnClickEventArgs(6)})
        Assert.Equal("broken.kbi", KnowledgeBaseList(frm).Items(0).Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub TickingAndUntickingARowChangesTheKnowledgeBasesItsMethodUsesWhichTheProjectSaves()
        WriteKnowledgeBases()
        Dim sProject As String = WriteKnowledgeBaseProject()
        Dim frm As frmMain = OpenWindow(sProject)

        ' Ticking puts dates.kbi into the GerDates method's list, and unticking removes
        ' amounts.kba from GerAmounts. The trailing * in the title marks unsaved changes.
        Row(frm, "dates.kbi").Checked = True
        Row(frm, "amounts.kba").Checked = False
        Assert.Equal({"dates.kbi"}, UsedKnowledgeBases("GerDates"))
        Assert.Empty(UsedKnowledgeBases("GerAmounts"))
        Assert.EndsWith("*", frm.Text)

        ' An unreadable knowledge base is refused, and unticking it changes nothing.
        Using oBoxes As New ModalBoxes(Function(f) DialogResult.OK)
            Row(frm, "broken.kbi").Checked = True
            Assert.Equal({"The knowledge base broken.kbi cannot be read and cannot be used."}, oBoxes.Seen)
        End Using
        ' After the refusal, unticking must leave GerDates's list as it was.
        Row(frm, "broken.kbi").Checked = False
        Assert.Equal({"dates.kbi"}, UsedKnowledgeBases("GerDates"))

        frm.OnSaveProject()
        ' One entry per locator in file order: Amounts, Dates, Orders. Appending "" turns a
        ' locator without a KnowledgeBase element into "".
        Assert.Equal({"", "dates.kbi", ""}, XDocument.Load(sProject).Root.<Class>.<Locator>.Select(Function(l) l.<KnowledgeBase>.@Name & ""))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ActivationCodesOfAUsedProtectedKnowledgeBaseAreRefusedAndChangeNothing()
        ' amounts.kba is written alone and protected. Its bytes are kept so the file can be
        ' compared after both commands.
        WriteKnowledgeBase("amounts.kba", "GerAmounts", "General", True, 2)
        Dim sKB As String = Path.Combine(m_sDir, "KnowledgeBases", "amounts.kba")
        Dim abKB As Byte() = File.ReadAllBytes(sKB)
        Dim frm As frmMain = OpenWindow(WriteKnowledgeBaseProject())
        Assert.True(Row(frm, "amounts.kba").Checked)
        Row(frm, "amounts.kba").Selected = True

        Using oBoxes As New ModalBoxes(Function(f) DialogResult.OK)
            ' Both commands act on the selected row, and each is expected to show exactly one
            ' message.
            frm.OnInsertLicense()
            frm.OnGenerateLicense()
            Assert.Equal({"No activation code is accepted: this stand-in holds no licence data.",
                          "No activation code is generated: this stand-in holds no licence data."}, oBoxes.Seen)
        End Using
        ' The file is byte-for-byte unchanged, and the title has no *, so the project is not
        ' marked changed.
        Assert.Equal(abKB, File.ReadAllBytes(sKB))
        Assert.False(frm.Text.EndsWith("*"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub CreatedKnowledgeBaseIsListedAndADeletedOneLeavesFolderAndMethod()
        WriteKnowledgeBases()
        Dim frm As frmMain = OpenWindow(WriteKnowledgeBaseProject())
        Dim oList As ctlKnowledgeBaseDef = CType(frm.Controls.Find("CtlKnowledgeBaseDef1", True)(0), ctlKnowledgeBaseDef)

        ' The name prompt is answered with "prices". The file is expected as prices.kba, of type
        ' GerAmounts, with no samples and not ticked.
        Using oBoxes As New ModalBoxes(Function(f) ModalBoxes.Type(f, "prices"))
            oList.CreateKnowledgeBase()
        End Using
        ' The head is read back from disk, so the check covers the written file and not only the
        ' list row.
        Dim oInfo As New Galtarix.Cascade.Project.CscKnowledgeBaseInfoClass
        oInfo.LoadInfo(Path.Combine(m_sDir, "KnowledgeBases", "prices.kba"))
        Assert.Equal({"GerAmounts", "0"}, {oInfo.KnowledgeBaseType, oInfo.DocumentCount.ToString()})
        Assert.False(Row(frm, "prices.kba").Checked)

        ' Deleting the used amounts.kba, after the question.
        Row(frm, "amounts.kba").Selected = True
        ' Answered Yes: the file, the method's use of it and the row are all expected to go.
        Using oBoxes As New ModalBoxes(Function(f) DialogResult.Yes)
            oList.DeleteKnowledgeBase()
            Assert.Equal({"Do you want to delete the knowledge base amounts.kba?"}, oBoxes.Seen)
        End Using
        Assert.False(File.Exists(Path.Combine(m_sDir, "KnowledgeBases", "amounts.kba")))
        Assert.Empty(UsedKnowledgeBases("GerAmounts"))
        Assert.Null(Row(frm, "amounts.kba"))
        ' The deletion changed the method's list, so the window is closed through CloseUnsaved
        ' rather than Close.
        CloseUnsaved(frm)
    End Sub

    <Fact>
    Public Sub ListSortedByCreatedKeepsEveryKnowledgeBaseInThatOrderWhenOneIsCreated()
        WriteKnowledgeBases()
        ' Write times one day apart in this order make an ascending sort on column 2 give exactly
        ' this sequence.
        Dim asOldestFirst As String() = {"broken.kbi", "orders.kbo", "dates.kbi", "amounts.kba"}
        For i As Integer = 0 To 3
            File.SetLastWriteTime(Path.Combine(m_sDir, "KnowledgeBases", asOldestFirst(i)), New DateTime(2020, 1, 1).AddDays(i))
        Next
        Dim frm As frmMain = OpenWindow(WriteKnowledgeBaseProject())
        ' The list is sorted on column 2 before the new file is created.
        GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(KnowledgeBaseList(frm), {New ColumnClickEventArgs(2)})

        Using oBoxes As New ModalBoxes(Function(f) ModalBoxes.Type(f, "prices"))
            CType(frm.Controls.Find("CtlKnowledgeBaseDef1", True)(0), ctlKnowledgeBaseDef).CreateKnowledgeBase()
        End Using
        ' prices.kba is written last, so it is expected at the end: the sort holds after the list
        ' takes in the new row.
        Assert.Equal(asOldestFirst.Concat({"prices.kba"}), KnowledgeBaseList(frm).Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        ' The new row shows 0 samples and Amounts in column 4, the same text amounts.kba shows.
        Assert.Equal({"0", "Amounts"}, {3, 4}.Select(Function(c) Row(frm, "prices.kba").SubItems(c).Text))
        CloseUnsaved(frm)
    End Sub

End Class
