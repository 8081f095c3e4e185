Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Galtarix.KBAdmin
Imports Galtarix.ProjectExtension
Imports Galtarix.Shared
Imports Xunit

''' <summary>
''' The table locator dialog, opened through frmMain's ShowLocatorDialog as the project-extension
''' library calls it on the program it was handed (modMain.oIApplication) when a table field of
''' the document is trained.
''' </summary>
Partial Public Class KBAdminProjectTests

    ''' <summary>
    ''' Writes a project whose only class, Invoice, is the default class and has the table field
    ''' Items bound to table model LineItems and locator ItemsLoc. It also creates the class's empty
    ''' training-set folder under the test directory, then returns the project's path.
    ''' </summary>
    Private Function WriteTableProject() As String
        Dim sFile As String = Path.Combine(m_sDir, "Table.fpr")
        Dim oProject = <Project DefaultClassId="1">
                           <TableModel Name="LineItems"/>
                           <Class ID="1" Name="Invoice">
                               <Field Name="Items" TableModel="LineItems" Locator="ItemsLoc"/>
                               <Locator Name="ItemsLoc" Method="Tables"/>
                           </Class>
                       </Project>
        oProject.Save(sFile)
        Directory.CreateDirectory(Path.Combine(m_sDir, "TrainingSets", "Invoice"))
        Return sFile
    End Function

    ''' <summary>
    ''' The editor is reached through the window's non-public CtlDocEditor1 property by reflection,
    ''' because the tests have no public way to read its display mode.
    ''' </summary>
    Private Shared Function DocEditor(ByVal frm As frmMain) As ctlDocEditor
        Return CType(GetType(frmMain).GetProperty("CtlDocEditor1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), ctlDocEditor)
    End Function

    ''' <summary>
    ''' Uses the same table model and locator names that WriteTableProject wrote, so only the field
    ''' name varies between calls; the application object must be cast to ITrainingDialog to reach
    ''' ShowLocatorDialog.
    ''' </summary>
    Private Shared Sub TrainTableField(ByVal sField As String)
        CType(Galtarix.ProjectExtension.modMain.oIApplication, ITrainingDialog).ShowLocatorDialog("LineItems", sField, "ItemsLoc")
    End Sub

    <Fact>
    Public Sub TableFieldOfTheShownDocumentOpensTheLocatorDialogWhoseChangeMarksTheProjectModified()
        Dim frm As frmMain = OpenWindow(WriteTableProject())
        ' The document exists only in memory, with two rows of Description and Amount, so grid
        ' cell (1, 1) later addresses Paper's amount of 10.00.
        Dim oXDoc As New Galtarix.Cascade.XDoc.CscXDocumentClass
        Dim oTable = oXDoc.Fields.Create("Items").Table
        oTable.Columns.AddRange({"Description", "Amount"})
        oTable.Rows.Add(New List(Of String) From {"Pens", "2.50"})
        oTable.Rows.Add(New List(Of String) From {"Paper", "10.00"})
        ' As the New Samples panel shows its selected sample in the main window's editor.
        GetType(frmMain).GetMethod("CtlDocTrainingExBarCtrl1_OnDisplayDocument", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {oXDoc})
        ' Showing a document alone leaves the project unmodified; the title gains its trailing "*"
        ' only after a change.
        Assert.False(frm.Text.EndsWith("*"))

        TrainTableField("Items")

        ' Assert.Single proves the window owns exactly one form, and IsType proves that form is
        ' the table locator dialog.
        Dim dlg As Galtarix.Locator.Table.dlgLocTable = Assert.IsType(Of Galtarix.Locator.Table.dlgLocTable)(Assert.Single(frm.OwnedForms))
        Assert.True(dlg.Visible)
        ' While the dialog is open the editor stays in LocatorEdit mode; it returns to Default
        ' only once the dialog closes.
        Assert.Equal(eDisplayMode.LocatorEdit, DocEditor(frm).DisplayMode)
        Dim oGrid As DataGridView = dlg.Controls.OfType(Of DataGridView)().Single()
        ' The grid lists the table's rows in their order, with the first column holding each
        ' Description.
        Assert.Equal({"Pens", "Paper"}, oGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))

        ' The grid indexer takes the column first, so (1, 1) is Paper's Amount; the edit reaches
        ' the document's table directly and marks the project modified.
        oGrid(1, 1).Value = "11.00"
        Assert.Equal("11.00", oTable.Rows(1)(1))
        Assert.EndsWith("*", frm.Text)

        dlg.Close()
        Assert.Empty(frm.OwnedForms)
        Assert.Equal(eDisplayMode.Default, DocEditor(frm).DisplayMode)
        ' Clears the modified flag so that closing the window raises no save question, which
        ' nothing here would answer.
        frm.ProjectModified(False)
        frm.Close()
    End Sub

    <Fact>
    Public Sub WithoutADocumentNoLocatorDialogOpensAndTheNextDocumentStillShows()
        ' Two documents are written into the class's training folder, but none is shown in the
        ' editor, so the locator request has no document to work on.
        Dim frm As frmMain = OpenWindow(WriteTableProject())
        Dim sFolder As String = Path.Combine(m_sDir, "TrainingSets", "Invoice")
        WriteDocument(sFolder, "a")
        WriteDocument(sFolder, "b")
        ' The mode is taken before the request so the test can show the request leaves the
        ' editor's mode unchanged.
        Dim eMode As eDisplayMode = DocEditor(frm).DisplayMode

        TrainTableField("Items")

        Assert.Empty(frm.OwnedForms)
        Assert.Equal(eMode, DocEditor(frm).DisplayMode)
        Assert.False(frm.Text.EndsWith("*"))
        ' No dialog is left behind to be told of the next document.
        CheckFolder(frm, "")
        ' After the refused request, folder navigation still moves from a to b.
        TrainsetFolder(frm).GotoNextDoc()
        Assert.Equal(Path.Combine(sFolder, "b.xdc"), TrainsetFolder(frm).GetCurrentXDocFilename())
        frm.Close()
    End Sub

End Class
