Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Galtarix.KBAdmin
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Opening, saving and closing a project in KBAdmin's main window, through frmMain's own methods
''' as its menu and start call them, on project files of the engine stand-in written here. The
''' program's registry settings are put back afterwards.
''' </summary>
<Collection("KBAdmin")>
Public Class KBAdminProjectTests
    Implements IDisposable

    ''' <summary>
    ''' The program's per-user settings root; the Settings and Main sections below it are saved on
    ''' construction and put back on Dispose.
    ''' </summary>
    Private Const REG_ROOT As String = "SOFTWARE\Galtarix\Transformation\4.0\KBAdmin"
    ''' <summary>
    ''' A unique temporary folder per instance; xUnit creates a new instance for each test, so no
    ''' two tests share files.
    ''' </summary>
    Private ReadOnly m_sDir As String = Path.Combine(Path.GetTempPath(), "kbadmin-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Maps each section name to a snapshot of its value names and values.
    ''' </summary>
    Private ReadOnly m_oSavedSettings As New Dictionary(Of String, Dictionary(Of String, Object))

    ''' <summary>
    ''' A section that does not exist yet is not recorded, and Dispose therefore deletes it
    ''' completely.
    ''' </summary>
    Public Sub New()
        For Each sSection As String In {"Settings", "Main"}
            Using oKey As RegistryKey = Registry.CurrentUser.OpenSubKey(REG_ROOT & "\" & sSection, True)
                If oKey Is Nothing Then Continue For
                ' The snapshot is taken before the recent-project entries are deleted, so Dispose
                ' brings them back; deleting them first lets every test start with an empty recent
                ' list.
                m_oSavedSettings(sSection) = oKey.GetValueNames().ToDictionary(Function(n) n, Function(n) oKey.GetValue(n))
                For Each sName As String In oKey.GetValueNames().Where(Function(n) n.StartsWith("RecentProject"))
                    oKey.DeleteValue(sName)
                Next
            End Using
        Next
        ' Batch1 exists so a test can set it as the default training folder; KnowledgeBases holds
        ' the knowledge base files written later.
        Directory.CreateDirectory(Path.Combine(m_sDir, "KnowledgeBases"))
        Directory.CreateDirectory(Path.Combine(m_sDir, "TrainingSets", "CreditNote", "Batch1"))
        Dim sBinDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        ' Set before any window is built, because window titles and messages read it.
        modMain.m_IOEM = New Galtarix.OEM.OEMInfo().InitKBAdministrationResources(sBinDir, sBinDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each sSection As String In {"Settings", "Main"}
            If Not m_oSavedSettings.ContainsKey(sSection) Then
                ' The False argument stops DeleteSubKeyTree from throwing when the test never
                ' created the section.
                Registry.CurrentUser.DeleteSubKeyTree(REG_ROOT & "\" & sSection, False)
                Continue For
            End If
            Using oKey As RegistryKey = Registry.CurrentUser.CreateSubKey(REG_ROOT & "\" & sSection)
                ' Values that tests added are removed first, so the section ends up exactly as the
                ' snapshot recorded it.
                For Each sName As String In oKey.GetValueNames()
                    oKey.DeleteValue(sName)
                Next
                For Each oValue In m_oSavedSettings(sSection)
                    oKey.SetValue(oValue.Key, oValue.Value)
                Next
            End Using
        Next
        ' Removes the temporary folder with every project, lock, scan and settings file the test
        ' wrote.
        Directory.Delete(m_sDir, True)
    End Sub

    ''' <summary>
    ''' A project of two classes; CreditNote, the default class, with the given fields.
    ''' </summary>
    Private Function WriteProject(ByVal sName As String, ByVal asFields As String(), Optional ByVal sWritePassword As String = "") As String
        ' Class 1, Invoice, is a base class with the field Total and a locator that uses
        ' amounts.kba; class 2, CreditNote, is the default class.
        Dim sFile As String = Path.Combine(m_sDir, sName & ".fpr")
        ' An empty field list produces a CreditNote without fields, which is the invalid project
        ' the validation test saves.
        Dim oProject = <Project DefaultClassId="2" WritePassword=<%= sWritePassword %>>
                           <Class ID="1" Name="Invoice" Base="true">
                               <Field Name="Total"/>
                               <Locator Name="Amounts" Method="GerAmounts"><KnowledgeBase Name="amounts.kba"/></Locator>
                           </Class>
                           <Class ID="2" Name="CreditNote"><%= From s In asFields Select <Field Name=<%= s %>/> %></Class>
                       </Project>
        oProject.Save(sFile)
        Return sFile
    End Function

    Private Shared Function OpenWindow(ByVal sProject As String) As frmMain
        ' ProjectFilename is set before Show, so the project is opened the same way as one given
        ' when the program starts.
        Dim frm As New frmMain() With {.ProjectFilename = sProject}
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' What Open Project does once the file is chosen, read-only as ticked in the open dialog.
    ''' </summary>
    Private Shared Sub LoadProject(ByVal frm As frmMain, ByVal sFile As String, ByVal bReadOnly As Boolean)
        ' LoadProject is non-public; its arguments are passed in order, file first and then the
        ' read-only flag.
        GetType(frmMain).GetMethod("LoadProject", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {sFile, bReadOnly})
    End Sub

    Private Shared Function Tool(ByVal frm As frmMain, ByVal sKey As String) As ToolBase
        ' Tools are looked up by key in the toolbars manager that owns the top dock area, which
        ' throws if the key is unknown.
        Return CType(frm.Controls.Find("_frmMain_Toolbars_Dock_Area_Top", True)(0), UltraToolbarsDockArea).ToolbarsManager.Tools(sKey)
    End Function

    Private Function LockFile(ByVal sName As String) As String
        ' The lock file sits next to the project file and has the same base name with the
        ' extension lck.
        Return Path.Combine(m_sDir, sName & ".lck")
    End Function

    <Fact>
    Public Sub ProjectGivenAtStartIsOpenedForItsDefaultClassAndLockedUntilTheWindowCloses()
        Dim sFile As String = WriteProject("Credit", {"Date", "OrderNumber"})
        Dim frm As frmMain = OpenWindow(sFile)

        ' m_oExtrTrainClass is shared module state; DefaultClassId 2 selects CreditNote.
        Assert.Equal("CreditNote", modMain.m_oExtrTrainClass.Name)
        Assert.EndsWith(" - Credit.fpr", frm.Text)
        Assert.True(File.Exists(LockFile("Credit")))
        Assert.True(Tool(frm, "Save Project").SharedProps.Enabled)
        ' The first recent entry is numbered 1 and shows the full project path after its
        ' accelerator.
        Assert.Equal("&1 " & sFile, Tool(frm, "RecentProj0").SharedProps.Caption)

        frm.Close()
        ' Closing the window deletes the lock file.
        Assert.False(File.Exists(LockFile("Credit")))
    End Sub

    <Fact>
    Public Sub ProjectIsReadOnlyWhenAskedForOrWithoutItsWritePassword()
        Dim sFile As String = WriteProject("Guarded", {"Date"}, "secret")
        Dim frm As frmMain = OpenWindow("")

        ' Every box gets "secret" typed into it; Seen proves that only the password box was shown,
        ' and that the right password opens the project writable.
        Using oBoxes As New ModalBoxes(Function(f) ModalBoxes.Type(f, "secret"))
            LoadProject(frm, sFile, False)
            Assert.Equal({"Password"}, oBoxes.Seen)
        End Using
        Assert.True(Tool(frm, "Save Project").SharedProps.Enabled)
        Assert.EndsWith(" - Guarded.fpr", frm.Text)

        ' Only the password box gets the wrong text; the read-only notice that follows is
        ' confirmed with OK.
        Using oBoxes As New ModalBoxes(Function(f) If(f.Text = "Password", ModalBoxes.Type(f, "guess"), DialogResult.OK))
            LoadProject(frm, sFile, False)
            Assert.Equal({"Password", "No valid write password was entered. The project is opened read-only."}, oBoxes.Seen)
        End Using
        Assert.False(Tool(frm, "Save Project").SharedProps.Enabled)
        Assert.EndsWith(" - Guarded.fpr [read-only]", frm.Text)

        Using oBoxes As New ModalBoxes(Function(f) ModalBoxes.Type(f, "secret"))
            ' Even with the right password, opening read-only leaves Save disabled and marks the
            ' title.
            LoadProject(frm, sFile, True)
        End Using
        Assert.False(Tool(frm, "Save Project").SharedProps.Enabled)
        Assert.EndsWith(" - Guarded.fpr [read-only]", frm.Text)
        ' A read-only opening holds no lock, and the lock from the earlier writable opening is
        ' gone as well.
        Assert.False(File.Exists(LockFile("Guarded")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub SaveProjectWritesTheChangeThatTheNextOpenReads()
        Dim sFile As String = WriteProject("Credit", {"Date"})
        Dim frm As frmMain = OpenWindow(sFile)
        ' The change is made on the shared class object, and ProjectModified(True) marks the title
        ' with "*".
        modMain.m_oExtrTrainClass.DefaultTrainingFolder = "Batch1"
        frm.ProjectModified(True)
        Assert.EndsWith("*", frm.Text)

        frm.OnSaveProject()

        Assert.EndsWith(" - Credit.fpr", frm.Text)
        ' Class(1) is the second Class element, CreditNote, whose DefaultTrainingFolder attribute
        ' the save wrote.
        Assert.Equal("Batch1", XDocument.Load(sFile).Root.<Class>(1).@DefaultTrainingFolder)
        ' Reloading the same file reads the saved folder back into the class object.
        LoadProject(frm, sFile, False)
        Assert.Equal("Batch1", modMain.m_oExtrTrainClass.DefaultTrainingFolder)
        frm.Close()
    End Sub

    <Fact>
    Public Sub SavingAnInvalidProjectStopsAtTheValidationQuestion()
        ' A default class with no fields fails validation when the project is saved.
        Dim sFile As String = WriteProject("Empty", {})
        Dim sBefore As String = File.ReadAllText(sFile)
        Dim frm As frmMain = OpenWindow(sFile)
        frm.ProjectModified(True)

        ' Cancel at the validation question stops the save: the file stays byte for byte the same
        ' and the project stays modified.
        Using oBoxes As New ModalBoxes(Function(f) DialogResult.Cancel)
            frm.OnSaveProject()
            Assert.Contains("The class CreditNote has no fields.", Assert.Single(oBoxes.Seen))
        End Using
        Assert.Equal(sBefore, File.ReadAllText(sFile))
        Assert.EndsWith("*", frm.Text)

        ' No at the close question discards the change; the file is unchanged and the lock is
        ' released.
        Using oBoxes As New ModalBoxes(Function(f) DialogResult.No)
            frm.Close()
            Assert.Equal({"Do you want to save the current project?"}, oBoxes.Seen)
        End Using
        Assert.Equal(sBefore, File.ReadAllText(sFile))
        Assert.False(File.Exists(LockFile("Empty")))
    End Sub

    ''' <summary>
    ''' File > Exit, as its menu item runs it, with the project changed; Yes to saving, which fails.
    ''' </summary>
    <Fact>
    Public Sub ExitAsksToSaveTheChangesAndAFailedSaveKeepsTheWindowOpen()
        Dim sFile As String = WriteProject("Credit", {"Date"})
        Dim frm As frmMain = OpenWindow(sFile)
        frm.ProjectModified(True)
        ' A folder in the project file's place, so saving it fails.
        File.Delete(sFile)
        ' With a folder at the project's path, writing the project file fails.
        Directory.CreateDirectory(sFile)

        Using oBoxes As New ModalBoxes(Function(f) DialogResult.Yes)
            ' The toolbar click handler is invoked directly with the Exit tool and a null sender,
            ' as the menu item runs it.
            GetType(frmMain).GetMethod("UltraToolbarsManager1_ToolClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Nothing, New ToolClickEventArgs(Tool(frm, "Exit"))})
            ' Two boxes appear: the save question, answered Yes, and then a second box after the
            ' failed save.
            Assert.Equal(2, oBoxes.Seen.Count)
            Assert.Equal("Do you want to save the current project?", oBoxes.Seen(0))
        End Using
        ' Because the save failed, the window stays open and the project stays marked modified.
        Assert.True(frm.Visible)
        Assert.EndsWith("*", frm.Text)

        ' The folder is removed again so that it no longer stands in place of the project file.
        Directory.Delete(sFile)
        CloseUnsaved(frm)
    End Sub

    ''' <summary>
    ''' A file that is no project, and an invoice project without a base class to train.
    ''' </summary>
    <Fact>
    Public Sub ProjectThatCannotBeOpenedIsReportedAndLeavesNoLock()
        Dim sBroken As String = Path.Combine(m_sDir, "Broken.fpr")
        File.WriteAllText(sBroken, "not a project")
        Dim sInvoice As String = Path.Combine(m_sDir, "Plain.fpr")
        ' Call is needed because a Visual Basic statement cannot start with an XML literal.
        Call <Project InvoiceProject="true"><Class ID="1" Name="Invoice"><Field Name="Total"/></Class></Project>.Save(sInvoice)
        Dim frm As frmMain = OpenWindow("")

        Using oBoxes As New ModalBoxes(Function(f) DialogResult.OK)
            LoadProject(frm, sBroken, False)
            LoadProject(frm, sInvoice, False)
            Assert.Equal(2, oBoxes.Seen.Count)
            ' The first box belongs to Broken.fpr; this second one belongs to Plain.fpr, and its
            ' text includes the program's message-box title.
            Assert.Equal("The project holds no classes. " & modMain.m_IOEM.MsgBoxTitle & " cannot work with it.", oBoxes.Seen(1))
        End Using
        ' Neither failed opening leaves a lock file, and with no project open Save stays disabled.
        Assert.False(File.Exists(LockFile("Broken")))
        Assert.False(File.Exists(LockFile("Plain")))
        Assert.False(Tool(frm, "Save Project").SharedProps.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Public Sub RecentProjectsKeepTheTenLastOpenedNewestFirst()
        ' Eleven projects, P0 to P10, one more than the recent list keeps.
        Dim asFiles As String() = Enumerable.Range(0, 11).Select(Function(i) WriteProject("P" & i, {"Date"})).ToArray()
        Dim frm As frmMain = OpenWindow("")
        For Each sFile As String In asFiles
            LoadProject(frm, sFile, False)
        Next
        ' Opening P5 again moves it to the front instead of adding a second entry.
        LoadProject(frm, asFiles(5), False)

        ' Opening P0 to P10 in turn gives 10 down to 1, with P0 dropped as the eleventh; reopening
        ' P5 moves it to the front, giving 5, 10, 9, 8, 7, 6, 4, 3, 2, 1.
        Dim asExpected As String() = {5, 10, 9, 8, 7, 6, 4, 3, 2, 1}.Select(Function(i) asFiles(i)).ToArray()
        ' Splitting at the first space drops the "&n" accelerator prefix and keeps any spaces
        ' inside the path.
        Assert.Equal(asExpected, Enumerable.Range(0, 10).Select(Function(i) Tool(frm, "RecentProj" & i).SharedProps.Caption.Split({" "c}, 2)(1)))
        frm.Close()
        ' On close the same order is written to Settings as RecentProject0 to RecentProject9.
        Using oKey As RegistryKey = Registry.CurrentUser.OpenSubKey(REG_ROOT & "\Settings")
            Assert.Equal(asExpected, Enumerable.Range(0, 10).Select(Function(i) CStr(oKey.GetValue("RecentProject" & i))))
        End Using
    End Sub

End Class
