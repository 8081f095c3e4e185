Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Galtarix.KBAdmin
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Win32
Imports Xunit

<Collection("KBAdmin")>
Public Class KBAdminMainWindowTests

    ''' <summary>
    ''' The main window as clsAppStarter builds it, with no project: the branding from the product
    ''' library in the program's folder, then the window loaded and shown.
    ''' </summary>
    <Fact>
    Public Sub MainWindowShowsItsExplorerGroupsAndMainMenu()
        ' The program's folder without a trailing separator is passed as both arguments, so the
        ' branding resources come from the test's output folder.
        Dim sBinDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        ' m_IOEM is shared module state that the window reads for its title, so it has to be set
        ' before frmMain is constructed.
        modMain.m_IOEM = New Galtarix.OEM.OEMInfo().InitKBAdministrationResources(sBinDir, sBinDir)

        Using frm As New frmMain()
            frm.Show()
            ' With no project loaded, the title is the product name followed only by the fixed
            ' suffix.
            Assert.Equal(modMain.m_IOEM.ProductName & " - Knowledge Base Administration", frm.Text)

            ' Controls.Find searches all nested controls, and indexing (0) throws when nothing is
            ' found, which fails the test.
            Dim oBar As UltraExplorerBar = CType(frm.Controls.Find("UltraExplorerBar1", True)(0), UltraExplorerBar)
            ' Groups are looked up by key; the first group's key, NewSamples, differs from its
            ' caption, New Samples.
            Assert.Equal(3, oBar.Groups.Count)
            Assert.Equal("New Samples", oBar.Groups("NewSamples").Text)
            Assert.Equal("Reference Sets", oBar.Groups("Reference Sets").Text)
            Assert.Equal("Knowledge Bases", oBar.Groups("Knowledge Bases").Text)

            Dim oArea As UltraToolbarsDockArea = CType(frm.Controls.Find("_frmMain_Toolbars_Dock_Area_Top", True)(0), UltraToolbarsDockArea)
            ' The menu bar belongs to the toolbars manager that owns the top dock area.
            Dim oMenu As UltraToolbar = oArea.ToolbarsManager.Toolbars("MainMenu")
            Assert.True(oMenu.IsMainMenuBar)
            ' Top-level menu captions are compared in order, including their ampersand accelerator
            ' marks.
            Assert.Equal(New String() {"&File", "&View", "&Go", "&Project", "&Document", "&Tools", "&Help"},
                         oMenu.Tools.Select(Function(t) t.SharedProps.Caption).ToArray())
            Assert.Equal("&Open Project...", oArea.ToolbarsManager.Tools("Open Project").SharedProps.Caption)
            frm.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Tools > Select Language with German chosen; the next start applies it as clsAppStarter does.
    ''' The registry values touched are put back.
    ''' </summary>
    <Fact>
    Public Sub LanguageChosenInTheDialogIsTheCultureOfTheNextStart()
        ' This key under the current user holds the chosen language, and the same key is later
        ' passed to InitializeCulture.
        Const REG_KEY As String = "SOFTWARE\Galtarix\Transformation\4.0"
        Dim sBinDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        modMain.m_IOEM = New Galtarix.OEM.OEMInfo().InitKBAdministrationResources(sBinDir, sBinDir)
        ' The existing value is kept so the Finally block can put it back; CreateSubKey also opens
        ' the key when it already exists.
        Dim oSaved As Object = Registry.CurrentUser.CreateSubKey(REG_KEY).GetValue("Language")
        ' Records whether German was already listed, so cleanup removes the entry only if this
        ' test added it.
        Dim bHadGerman As Boolean = Registry.CurrentUser.CreateSubKey(REG_KEY & "\Languages").GetValue("de") IsNot Nothing
        ' Listing German under Languages is what lets the dialog offer it.
        Registry.CurrentUser.CreateSubKey(REG_KEY & "\Languages").SetValue("de", "Deutsch")
        Try
            Using frm As New frmMain(), oBoxes As New ModalBoxes(
                Function(f)
                    For Each oList As ListBox In f.Controls.OfType(Of ListBox)()
                        ' Every list box in the dialog is set to the CultureInfo named "de";
                        ' FindIndex returns -1 when it is absent, which leaves no item selected.
                        oList.SelectedIndex = oList.Items.Cast(Of CultureInfo)().ToList().FindIndex(Function(c) c.Name = "de")
                    Next
                    Return DialogResult.OK
                End Function)
                frm.Show()
                ' ShowLanguageDialog is non-public and is invoked the way its menu item runs it.
                GetType(frmMain).GetMethod("ShowLanguageDialog", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing)
                frm.Close()
            End Using

            ' Reads the saved language from the registry, as the program does when it starts.
            Galtarix.Shared.Culture.InitializeCulture(REG_KEY)
            ' The German short date puts the day before the month, separated by dots, so this
            ' check proves the chosen culture took effect.
            Assert.Equal("05.01.2024", New Date(2024, 1, 5).ToShortDateString())
        Finally
            ' The culture is reset before the registry is restored, so tests that run later keep
            ' their own culture.
            Galtarix.Shared.Culture.UninitializeCulture()
            Using oKey As RegistryKey = Registry.CurrentUser.CreateSubKey(REG_KEY)
                ' DeleteValue with False does not throw when the value is missing.
                If oSaved Is Nothing Then oKey.DeleteValue("Language", False) Else oKey.SetValue("Language", oSaved)
            End Using
            ' The German entry is removed only if it was not there before the test added it.
            If Not bHadGerman Then Registry.CurrentUser.CreateSubKey(REG_KEY & "\Languages").DeleteValue("de", False)
        End Try
    End Sub

End Class
