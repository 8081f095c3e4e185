Imports System.IO
Imports Galtarix.KBAdmin
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinToolbars
Imports Xunit

<Collection("KBAdmin")>
Public Class KBAdminMainWindowTests

    ''' <summary>
    ''' The main window as clsAppStarter builds it, with no project: the branding from the product
    ''' library in the program's folder, then the window loaded and shown.
    ''' </summary>
    <Fact>
    Public Sub MainWindowShowsItsExplorerGroupsAndMainMenu()
        Dim sBinDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        modMain.m_IOEM = New Galtarix.OEM.OEMInfo().InitKBAdministrationResources(sBinDir, sBinDir)

        Using frm As New frmMain()
            frm.Show()
            Assert.Equal(modMain.m_IOEM.ProductName & " - Knowledge Base Administration", frm.Text)

            Dim oBar As UltraExplorerBar = CType(frm.Controls.Find("UltraExplorerBar1", True)(0), UltraExplorerBar)
            Assert.Equal(3, oBar.Groups.Count)
            Assert.Equal("New Samples", oBar.Groups("NewSamples").Text)
            Assert.Equal("Reference Sets", oBar.Groups("Reference Sets").Text)
            Assert.Equal("Knowledge Bases", oBar.Groups("Knowledge Bases").Text)

            Dim oArea As UltraToolbarsDockArea = CType(frm.Controls.Find("_frmMain_Toolbars_Dock_Area_Top", True)(0), UltraToolbarsDockArea)
            Dim oMenu As UltraToolbar = oArea.ToolbarsManager.Toolbars("MainMenu")
            Assert.True(oMenu.IsMainMenuBar)
            Assert.Equal(New String() {"&File", "&View", "&Go", "&Project", "&Document", "&Tools", "&Help"},
                         oMenu.Tools.Select(Function(t) t.SharedProps.Caption).ToArray())
            Assert.Equal("&Open Project...", oArea.ToolbarsManager.Tools("Open Project").SharedProps.Caption)
            frm.Close()
        End Using
    End Sub

End Class
