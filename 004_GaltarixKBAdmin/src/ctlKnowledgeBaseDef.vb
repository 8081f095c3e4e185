''' <summary>
''' Shows every knowledge base file found in the project's knowledge base folder in a list view and
''' lets the user choose which of them the class's amount, invoice date and order extraction methods
''' use. InitializeKnowledgeBaseList must run before any other public method, because it sets the
''' project, class, folder and explorer bar and finds the extraction methods that FillKBList reads.
''' Each row's check box mirrors whether the matching extraction method uses that file, and checking
''' or unchecking it goes through ItemCheck to UseKnowledgeBase or RemoveKnowledgeBase, which raise
''' Modified. Toolbar clicks and the explorer bar's events lead to the same create, import, delete
''' and license actions, and these reload the list through FillKBList. The skip flags stop the check
''' and tool handlers from reacting to changes the code makes itself.
''' </summary>
Public Class ctlKnowledgeBaseDef
    ''' <summary>
    ''' Localized captions, messages and type and algorithm labels are read from the "_lng" resource
    ''' embedded in the assembly of this control.
    ''' </summary>
    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.KBAdmin.ctlKnowledgeBaseDef_lng", GetType(ctlKnowledgeBaseDef).Module.Assembly)

    ''' <summary>
    ''' Set by InitializeKnowledgeBaseList; the project's ReadOnly flag decides whether the context
    ''' menu enables the editing tools.
    ''' </summary>
    Private m_oProject As Galtarix.Cascade.Project.CscProject
    Private m_oClass As Galtarix.Cascade.Project.CscClass
    Private m_oProjectExt As Galtarix.ProjectExtension.ProjectExt
    ''' <summary>
    ''' Folder scanned by FillKBList and created there if it is missing.
    ''' </summary>
    Private m_sKBFolder As String
    ''' <summary>
    ''' True while BeforeToolDropdown sets a state button's Checked, so that ToolClick ignores the
    ''' click this raises.
    ''' </summary>
    Private m_bSkipToolEvents As Boolean = False
    ''' <summary>
    ''' True while FillKBList ticks rows that are already in use, so that ItemCheck does not hand
    ''' the same file to the extraction method again.
    ''' </summary>
    Private m_bSkipCheckEvents As Boolean = False
    ''' <summary>
    ''' ItemCheck acts only while this is true; VisibleChanged keeps it equal to the control's
    ''' Visible.
    ''' </summary>
    Private m_bControlVisible As Boolean = False

    ' Extraction methods for all methods used in the current project
    Private m_oAmountExtr As Galtarix.Cascade.InvoiceLoc.CscGerAmountExtraction
    Private m_oDateExtr As Galtarix.Cascade.InvoiceLoc.CscGerDatesExtraction
    Private m_oOrderExtr As Galtarix.Cascade.InvoiceLoc.CscGerOrderExtraction

    ''' <summary>
    ''' Rows of each type loaded by the last FillKBList; rows that failed to load and rows of any
    ''' other type are not counted. The explorer bar shows these counts when there is no single
    ''' selection.
    ''' </summary>
    Private m_AmountKBCount As Integer
    Private m_IvDateKBCount As Integer
    Private m_OrderKBCount As Integer

    ''' <summary>
    ''' Declared WithEvents so that the explorer bar's On... events reach the handlers below.
    ''' </summary>
    Private WithEvents m_oKBExBar As ctlKnowledgeBaseExBarCtrl

    ''' <summary>
    ''' Raised after the set of used knowledge bases, a license or the imported files may have
    ''' changed.
    ''' </summary>
    Public Event Modified()

    ''' <summary>
    ''' Tag object for one list row. The first constructor is used for a file that loaded and leaves
    ''' ErrMsg Nothing, the second for a file that failed to load and leaves KBInfo Nothing; both
    ''' set FileInfo.
    ''' </summary>
    Private Class ListViewItemTag
        Private m_FInfo As System.IO.FileInfo
        Private m_KBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo
        Private m_ErrMsg As String

        Public Sub New(ByVal FInfo As System.IO.FileInfo, ByVal KBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo)
            m_FInfo = FInfo
            m_KBInfo = KBInfo
        End Sub

        Public Sub New(ByVal FInfo As System.IO.FileInfo, ByVal ErrMsg As String)
            m_FInfo = FInfo
            m_ErrMsg = ErrMsg
        End Sub

        Public ReadOnly Property FileInfo() As System.IO.FileInfo
            Get
                Return m_FInfo
            End Get
        End Property

        Public ReadOnly Property KBInfo() As Galtarix.Cascade.Project.CscKnowledgeBaseInfo
            Get
                Return m_KBInfo
            End Get
        End Property

        Public ReadOnly Property ErrMsg() As String
            Get
                Return m_ErrMsg
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Sorts list rows by the column in col and in the direction in Sorting. ColumnClick changes
    ''' both fields on the instance that is already installed.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements System.Collections.IComparer
        Friend col As Integer = 0
        Friend Sorting As System.Windows.Forms.SortOrder = Windows.Forms.SortOrder.Ascending
        Public Sub New()
            col = 0
        End Sub
        Public Sub New(ByVal column As Integer)
            col = column
        End Sub
        ''' <summary>
        ''' A descending order is produced by swapping x and y before comparing, not by negating the
        ''' result; for example, with Descending, names "a" and "b" are compared as "b" against "a"
        ''' and give 1, so "b" comes first.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim l1 As System.Windows.Forms.ListViewItem
            Dim l2 As System.Windows.Forms.ListViewItem

            If Sorting = System.Windows.Forms.SortOrder.Ascending Then
                l1 = CType(x, System.Windows.Forms.ListViewItem)
                l2 = CType(y, System.Windows.Forms.ListViewItem)
            Else
                l1 = CType(y, System.Windows.Forms.ListViewItem)
                l2 = CType(x, System.Windows.Forms.ListViewItem)
            End If
            Dim iComp As Integer

            ' The column numbers follow the order in which FillKBList adds subitems: name, license
            ' status, date, sample count, type, algorithm and owner. Any other column leaves iComp
            ' at 0, so all rows compare equal.
            Select Case col
                Case 0 ' Name column
                    iComp = String.Compare(l1.Text, l2.Text)

                Case 1 ' License Information column
                    iComp = String.Compare(l1.SubItems(col).Text, l2.SubItems(col).Text)

                ' Compares the file's LastWriteTime rather than the shown text, because the text
                ' formatted with "g" would be compared character by character instead of by time.
                Case 2 ' Creation date/time
                    Dim it1 As ListViewItemTag = CType(l1.Tag, ListViewItemTag)
                    Dim it2 As ListViewItemTag = CType(l2.Tag, ListViewItemTag)
                    If DateTime.Compare(it1.FileInfo.LastWriteTime, it2.FileInfo.LastWriteTime) < 0 Then
                        iComp = -1
                    ElseIf DateTime.Compare(it1.FileInfo.LastWriteTime, it2.FileInfo.LastWriteTime) > 0 Then
                        iComp = 1
                    Else
                        iComp = 0
                    End If

                ' Error rows carry no KBInfo and count as 0 samples, so they sort among empty
                ' knowledge bases; for example, an error row against a base with 5 documents gives
                ' 0 < 5 and returns -1.
                Case 3 ' # of Samples column
                    Dim it1 As ListViewItemTag = CType(l1.Tag, ListViewItemTag)
                    Dim it2 As ListViewItemTag = CType(l2.Tag, ListViewItemTag)
                    Dim iSamp1 As Integer, iSamp2 As Integer
                    If Not it1.KBInfo Is Nothing Then
                        iSamp1 = it1.KBInfo.DocumentCount
                    End If
                    If Not it2.KBInfo Is Nothing Then
                        iSamp2 = it2.KBInfo.DocumentCount
                    End If
                    If iSamp1 < iSamp2 Then
                        iComp = -1
                    ElseIf iSamp1 > iSamp2 Then
                        iComp = 1
                    Else
                        iComp = 0
                    End If

                ' On error rows, column 4 holds the exception message and columns 5 and 6 hold
                ' empty strings, so these rows still compare as text.
                Case 4, 5, 6 ' Type/Algorithm/Owner columns
                    iComp = String.Compare(l1.SubItems(col).Text, l2.SubItems(col).Text)
            End Select

            Return iComp
        End Function
    End Class

    ''' <summary>
    ''' MenuInitialize runs here and again in Load; both runs set the same captions.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        MenuInitialize()

    End Sub

    ''' <summary>
    ''' Shows the selected row's details in the explorer bar again, with "in use" taken from its
    ''' check box. Nothing happens when no row or more than one row is selected.
    ''' </summary>
    Public Sub ForceUpdate()
        If lviewKnowledgeBases.SelectedItems.Count = 1 Then
            Dim it As ListViewItemTag = CType(lviewKnowledgeBases.SelectedItems.Item(0).Tag, ListViewItemTag)
            If Not it Is Nothing Then
                Dim bInUse As Boolean = lviewKnowledgeBases.SelectedItems.Item(0).Checked
                m_oKBExBar.UpdateKBDetails(it.FileInfo, it.KBInfo, it.ErrMsg, bInUse)
            End If
        End If
    End Sub
    ''' <summary>
    ''' True only when exactly one row is selected and it is checked, which is the same rule
    ''' BeforeToolDropdown uses to enable Insert and Display for a protected base.
    ''' </summary>
    Public Function AllowLicenseDisplayInsert() As Boolean
        If lviewKnowledgeBases.SelectedItems.Count = 1 Then
            Return lviewKnowledgeBases.SelectedItems.Item(0).Checked
        End If
        Return False
    End Function
    ''' <summary>
    ''' False for an error row, which carries no KBInfo.
    ''' </summary>
    Public Function IsLicenseProtected() As Boolean
        ' Any selection other than exactly one row returns False.
        If lviewKnowledgeBases.SelectedItems.Count = 1 Then
            Dim it As ListViewItemTag = CType(lviewKnowledgeBases.SelectedItems.Item(0).Tag, ListViewItemTag)
            Return it.KBInfo IsNot Nothing AndAlso it.KBInfo.IsLicenseProtected
        End If
        Return False
    End Function

    ''' <summary>
    ''' The fields must be set before InitExtractionMethods, which reads m_oClass. The extraction
    ''' methods must be found before FillKBList, which reads them to tick rows that are in use and
    ''' to build the license text.
    ''' </summary>
    Public Sub InitializeKnowledgeBaseList(ByVal oProject As Galtarix.Cascade.Project.CscProject, ByVal oProjectExt As Galtarix.ProjectExtension.ProjectExt,
    ByVal oKBExBar As ctlKnowledgeBaseExBarCtrl, ByVal oTrainClass As Galtarix.Cascade.Project.CscClass)

        m_oProject = oProject
        m_oClass = oTrainClass
        m_oProjectExt = oProjectExt
        m_sKBFolder = Galtarix.Locator.modExtrTrainSet.GetKnowledgeBaseFolder(oProject)
        m_oKBExBar = oKBExBar

        ' Initialize extraction object variables and the column labels
        InitExtractionMethods()
        FillKBList()
    End Sub

    ''' <summary>
    ''' The dialog runs modally and is disposed before the list is reloaded, whatever the user did
    ''' in it; Modified is not raised here.
    ''' </summary>
    Public Sub CreateKnowledgeBase()
        Dim frmKBuilder As Galtarix.ProjectExtension.dlgCreateKnowledgeBase
        frmKBuilder = New Galtarix.ProjectExtension.dlgCreateKnowledgeBase
        frmKBuilder.DisplayCreateKBDialog(m_oProject, m_oClass, Me)
        frmKBuilder.Dispose()
        FillKBList()
    End Sub

    ''' <summary>
    ''' Works only on a single selected row that loaded and is license protected. The extraction
    ''' method is chosen by the base's type and stays Nothing for any other type. When the dialog
    ''' returns True, Modified is raised and the list is reloaded so that the license column shows
    ''' the new state.
    ''' </summary>
    Public Sub DisplayLicense()
        Dim oDlgLicInfo As Galtarix.ProjectExtension.dlgKBLicenseInfo = New Galtarix.ProjectExtension.dlgKBLicenseInfo
        Dim oExtractionMethod As Galtarix.Cascade.Project.ICscExtractionMethod = Nothing
        Dim KBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo
        If lviewKnowledgeBases.SelectedItems.Count = 1 Then
            Dim bInUse As Boolean = False

            Dim it As ListViewItemTag = CType(lviewKnowledgeBases.SelectedItems.Item(0).Tag, ListViewItemTag)

            KBInfo = it.KBInfo

            ' get kb info entry corresponding to that file
            If Not (KBInfo Is Nothing) Then
                ' These type strings are the same names InitExtractionMethods matches, so each
                ' type selects the method that uses that kind of base.
                Dim KBType As String = KBInfo.KnowledgeBaseType
                If KBType = "GerAmounts" Then
                    oExtractionMethod = m_oAmountExtr
                ElseIf KBType = "GerDates" Then
                    oExtractionMethod = m_oDateExtr
                ElseIf KBType = "GerOrder" Then
                    oExtractionMethod = m_oOrderExtr
                End If
                ' Only display if protected
                If KBInfo.IsLicenseProtected = True Then
                    If Galtarix.Locator.dlgKBLicenseInfo.DisplayLicenseInfo(oExtractionMethod, it.KBInfo, Me) = True Then
                        RaiseEvent Modified()
                        FillKBList()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as DisplayLicense but opens the license insert dialog; a True result
    ''' raises Modified and reloads the list.
    ''' </summary>
    Public Sub InsertLicense()
        Dim oExtractionMethod As Galtarix.Cascade.Project.ICscExtractionMethod = Nothing
        Dim KBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo

        If lviewKnowledgeBases.SelectedItems.Count = 1 Then
            Dim bInUse As Boolean = False

            Dim it As ListViewItemTag = CType(lviewKnowledgeBases.SelectedItems.Item(0).Tag, ListViewItemTag)

            KBInfo = it.KBInfo

            ' get kb info entry corresponding to that file
            If Not KBInfo Is Nothing Then
                Dim KBType As String = KBInfo.KnowledgeBaseType
                If KBType = "GerAmounts" Then
                    oExtractionMethod = m_oAmountExtr
                ElseIf KBType = "GerDates" Then
                    oExtractionMethod = m_oDateExtr
                ElseIf KBType = "GerOrder" Then
                    oExtractionMethod = m_oOrderExtr
                End If
                ' Only display if protected
                If KBInfo.IsLicenseProtected = True Then
                    If Galtarix.Locator.dlgInsertKBLicense.DisplayInsertLicDlg(oExtractionMethod, it.KBInfo, Me) = True Then
                        RaiseEvent Modified()
                        FillKBList()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the license creation dialog for a protected base; no extraction method is passed, no
    ''' event is raised and the list is not reloaded.
    ''' </summary>
    Public Sub GenerateLicense()
        If lviewKnowledgeBases.SelectedItems.Count = 1 Then
            Dim bInUse As Boolean = False

            Dim it As ListViewItemTag = CType(lviewKnowledgeBases.SelectedItems.Item(0).Tag, ListViewItemTag)

            ' get kb info entry corresponding to that file
            If Not it.KBInfo Is Nothing Then
                ' Only display if protected
                If it.KBInfo.IsLicenseProtected = True Then
                    Galtarix.Locator.dlgCreateKBLicense.DisplayLicenseDialog(it.KBInfo, Me)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The import dialog's return value tells whether anything was imported; only then are the list
    ''' and the owner brought up to date.
    ''' </summary>
    Public Sub ImportKnowledgeBase()
        Dim bReturn As Boolean
        Dim frmKBImport As Galtarix.ProjectExtension.dlgOldImportKnowledgeBase
        frmKBImport = New Galtarix.ProjectExtension.dlgOldImportKnowledgeBase
        bReturn = frmKBImport.ShowImportDialog(m_oProject, m_oClass, Me)
        frmKBImport.Dispose()

        frmKBImport = Nothing

        ' Update the list and owner class object only if something changed.
        If bReturn = True Then
            FillKBList()
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, a checked base that loaded is first removed from its extraction
    ''' method and then its file is deleted. If either step throws, the error is shown and the
    ''' method returns without reloading the list. Answering No, or having no single selection,
    ''' still reaches the reload.
    ''' </summary>
    Public Sub DeleteKnowledgeBase()
        If lviewKnowledgeBases.SelectedItems.Count = 1 Then
            Dim it As ListViewItemTag = CType(lviewKnowledgeBases.SelectedItems.Item(0).Tag, ListViewItemTag)
            Dim bRet As Microsoft.VisualBasic.MsgBoxResult, sCombString As String
            Dim fi As System.IO.FileInfo, KBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo

            fi = it.FileInfo
            KBInfo = it.KBInfo

            sCombString = String.Format(m_oResMgr.GetString("AskDeleteKB"), fi.Name)
            bRet = MsgBox(sCombString, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, m_IOEM.MsgBoxTitle)
            If bRet = MsgBoxResult.Yes Then
                Try
                    ' The row's check box is the record of whether the base is in use; error rows
                    ' are never removed because they have no KBInfo.
                    If Not KBInfo Is Nothing AndAlso lviewKnowledgeBases.SelectedItems.Item(0).Checked Then
                        ' file is local and in use, remove from class object
                        RemoveKnowledgeBase(KBInfo)
                    End If
                    fi.Delete()
                Catch ex As Exception
                    MsgBox(String.Format(m_oResMgr.GetString("CannotDeleteKB"), fi.Name, ex.Message), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                    Exit Sub
                End Try
            End If
        End If
        FillKBList()
    End Sub

    ''' <summary>
    ''' Hands the file name to the extraction method whose Name equals the base's type. Since
    ''' InitExtractionMethods stored each field only under its own name, at most one method matches.
    ''' A failure is shown to the user instead of being passed up.
    ''' </summary>
    Private Sub UseKnowledgeBase(ByVal oKBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo)
        ' only put the filename into the extraction method, not the complete path
        Dim sFilename As String
        sFilename = oKBInfo.FileName
        ' Keeps only the file name, for example "C:\KB\amounts.kba" gives "amounts.kba".
        sFilename = System.IO.Path.GetFileName(sFilename)

        Try
            If Not m_oAmountExtr Is Nothing Then
                If m_oAmountExtr.Name = oKBInfo.KnowledgeBaseType Then
                    m_oAmountExtr.UseKnowledgeBase(sFilename)
                End If
            End If
            If Not m_oDateExtr Is Nothing Then
                If m_oDateExtr.Name = oKBInfo.KnowledgeBaseType Then
                    m_oDateExtr.UseKnowledgeBase(sFilename)
                End If
            End If
            If Not m_oOrderExtr Is Nothing Then
                If m_oOrderExtr.Name = oKBInfo.KnowledgeBaseType Then
                    m_oOrderExtr.UseKnowledgeBase(sFilename)
                End If
            End If
        Catch ex As Exception
            Dim sCombString As String = String.Format(m_oResMgr.GetString("CannotUseKB"), sFilename, ex.Message)
            MsgBox(sCombString, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
        End Try

        ' Raised even when the call failed or no method matched the type.
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Mirror of UseKnowledgeBase: only the file name is passed, the method is matched by type,
    ''' errors are shown, and Modified is always raised.
    ''' </summary>
    Private Sub RemoveKnowledgeBase(ByVal oKBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo)
        ' only put the filename into the extraction method, not the complete path
        Dim sFilename As String
        sFilename = oKBInfo.FileName
        sFilename = System.IO.Path.GetFileName(sFilename)

        Try
            If Not m_oAmountExtr Is Nothing Then
                If m_oAmountExtr.Name = oKBInfo.KnowledgeBaseType Then
                    m_oAmountExtr.RemoveKnowledgeBase(sFilename)
                End If
            End If
            If Not m_oDateExtr Is Nothing Then
                If m_oDateExtr.Name = oKBInfo.KnowledgeBaseType Then
                    m_oDateExtr.RemoveKnowledgeBase(sFilename)
                End If
            End If
            If Not m_oOrderExtr Is Nothing Then
                If m_oOrderExtr.Name = oKBInfo.KnowledgeBaseType Then
                    m_oOrderExtr.RemoveKnowledgeBase(sFilename)
                End If
            End If
        Catch ex As Exception
            Dim sCombString As String = String.Format(m_oResMgr.GetString("CannotRemoveKB"), sFilename, ex.Message)
            MsgBox(sCombString, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
        End Try

        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Walks the class's locators and keeps the method of each whose name is one of the three known
    ''' ones. If several locators share a name, the last one found wins.
    ''' </summary>
    Private Sub InitExtractionMethods()
        Dim oLocDef As Galtarix.Cascade.Project.CscLocatorDef
        Dim oExtr As Galtarix.Cascade.Project.ICscExtractionMethod
        Dim iLocDef As Integer


        ' Initialize extraction object variables
        m_oAmountExtr = Nothing
        m_oDateExtr = Nothing
        m_oOrderExtr = Nothing

        For iLocDef = 0 To m_oClass.Locators.Count - 1
            oLocDef = m_oClass.Locators.Item(iLocDef)
            oExtr = oLocDef.LocatorMethod
            If Not oExtr Is Nothing Then
                Select Case oExtr.Name
                    Case "GerAmounts"
                        m_oAmountExtr = CType(oExtr, Galtarix.Cascade.InvoiceLoc.CscGerAmountExtraction)
                    Case "GerDates"
                        m_oDateExtr = CType(oExtr, Galtarix.Cascade.InvoiceLoc.CscGerDatesExtraction)
                    Case "GerOrder"
                        m_oOrderExtr = CType(oExtr, Galtarix.Cascade.InvoiceLoc.CscGerOrderExtraction)
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds every row from the files in the folder. This resets the type counts, ticks rows
    ''' whose file name a method already uses, and passes the counts to the explorer bar.
    ''' </summary>
    Private Sub FillKBList()
        Dim fiKBFiles() As System.IO.FileInfo
        Dim fiKBFile As System.IO.FileInfo
        Dim KBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo
        Dim diKBFolder As System.IO.DirectoryInfo
        Dim i As Integer, j As Integer, k As Integer
        Dim sStatus As String
        Dim astrCheckedNames() As String
        Dim oLVI As System.Windows.Forms.ListViewItem
        Dim oSorter As System.Collections.IComparer

        ' Counted from zero because the loop below adds one for each loaded row of each type.
        m_AmountKBCount = 0
        m_IvDateKBCount = 0
        m_OrderKBCount = 0

        ' Initialize the list because it will be filled in the next few lines
        lviewKnowledgeBases.Items.Clear()

        ' Initialize a sort criterium if needed. The sorter is taken off while the rows are filled,
        ' so that no half-filled row is compared, and set again at the end, which sorts the list.
        oSorter = lviewKnowledgeBases.ListViewItemSorter
        ' On the first fill there is no sorter, so rows sort by name ascending; later fills keep
        ' the column and direction the user chose.
        If oSorter Is Nothing Then
            oSorter = New ctlKnowledgeBaseDef.ListViewItemComparer(0)
        End If
        lviewKnowledgeBases.ListViewItemSorter = Nothing

        ' The user is told when the folder is missing; the code then tries to create it, ignores a
        ' failure, and skips the scan when the folder still does not exist.
        If Not System.IO.Directory.Exists(m_sKBFolder) Then
            System.Windows.Forms.MessageBox.Show(String.Format(m_oResMgr.GetString("KBFolderDoesNotExists"), m_sKBFolder), m_IOEM.MsgBoxTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk)
        End If

        ' Create KB directory first
        Try
            System.IO.Directory.CreateDirectory(m_sKBFolder)
        Catch ex As Exception
        End Try

        If System.IO.Directory.Exists(m_sKBFolder) Then
            diKBFolder = New System.IO.DirectoryInfo(m_sKBFolder)


            ' Three passes over the same folder: 0 reads .kba files for amounts, 1 reads .kbi
            ' files for invoice dates and 2 reads .kbo files for orders. Each pass first loads the
            ' file names used by the matching method.
            For i = 0 To 2 Step +1
                Select Case i
                    Case 0
                        fiKBFiles = diKBFolder.GetFiles("*.kba")
                        If Not m_oAmountExtr Is Nothing Then
                            ' With a count of 0, this gives an empty array whose UBound is -1, so
                            ' no row is ticked.
                            ReDim astrCheckedNames(m_oAmountExtr.UsedKnowledgeBaseCount - 1)
                            For k = 0 To m_oAmountExtr.UsedKnowledgeBaseCount - 1
                                astrCheckedNames(k) = m_oAmountExtr.UsedKnowledgeBaseName(k)
                            Next
                        End If
                    Case 1
                        fiKBFiles = diKBFolder.GetFiles("*.kbi")
                        If Not m_oDateExtr Is Nothing Then
                            ReDim astrCheckedNames(m_oDateExtr.UsedKnowledgeBaseCount - 1)
                            For k = 0 To m_oDateExtr.UsedKnowledgeBaseCount - 1
                                astrCheckedNames(k) = m_oDateExtr.UsedKnowledgeBaseName(k)
                            Next
                        End If
                    Case 2
                        fiKBFiles = diKBFolder.GetFiles("*.kbo")
                        If Not m_oOrderExtr Is Nothing Then
                            ReDim astrCheckedNames(m_oOrderExtr.UsedKnowledgeBaseCount - 1)
                            For k = 0 To m_oOrderExtr.UsedKnowledgeBaseCount - 1
                                astrCheckedNames(k) = m_oOrderExtr.UsedKnowledgeBaseName(k)
                            Next
                        End If
                End Select

                ' An empty result from GetFiles adds no rows for that pass.
                For j = 0 To fiKBFiles.GetLength(0) - 1
                    fiKBFile = fiKBFiles(j)

                    Dim it As ListViewItemTag
                    ' get kb info entry corresponding to that file

                    KBInfo = New Galtarix.Cascade.Project.CscKnowledgeBaseInfoClass()
                    oLVI = Nothing
                    ' When LoadInfo throws, no row exists yet and the Catch block adds an error
                    ' row instead. A row that was already added when a later step throws is left
                    ' as it is.
                    Try
                        KBInfo.LoadInfo(fiKBFile.FullName)
                        oLVI = New System.Windows.Forms.ListViewItem(fiKBFile.Name)
                        lviewKnowledgeBases.Items.Add(oLVI)
                        ' The license text is built from the loaded info together with all three
                        ' methods; any of them may be Nothing.
                        sStatus = Galtarix.ProjectExtension.ProjectExt.GetKBLicenseInfoString(KBInfo, m_oAmountExtr, m_oDateExtr, m_oOrderExtr)
                        oLVI.SubItems.Add(sStatus)
                        ' "g" is the short date and time pattern of the current culture; sorting
                        ' by this column uses the FileInfo kept in the tag, not this text.
                        oLVI.SubItems.Add(fiKBFile.LastWriteTime.ToString("g"))
                        oLVI.SubItems.Add(KBInfo.DocumentCount.ToString())
                        ' The type chooses the icon, the type label and the counter that is
                        ' increased; a type not listed gets no type subitem and no count.
                        Select Case KBInfo.KnowledgeBaseType
                            Case "GerAmounts"
                                oLVI.ImageIndex = 0
                                oLVI.SubItems.Add(m_oResMgr.GetString("TypeAmount"))
                                m_AmountKBCount += 1
                            Case "GerDates"
                                oLVI.ImageIndex = 1
                                oLVI.SubItems.Add(m_oResMgr.GetString("TypeInvoiceDate"))
                                m_IvDateKBCount += 1
                            Case "GerOrder"
                                oLVI.ImageIndex = 2
                                oLVI.SubItems.Add(m_oResMgr.GetString("TypeOrder"))
                                m_OrderKBCount += 1
                        End Select
                        ' Only the general algorithm is shown as general; every other value is
                        ' shown as specific.
                        If KBInfo.KnowledgeBaseAlgo = Galtarix.Cascade.Project.CscKnowledgeBaseAlgo.CscKBAlgoGeneral Then
                            oLVI.SubItems.Add(m_oResMgr.GetString("AlgoGeneral"))
                        Else
                            oLVI.SubItems.Add(m_oResMgr.GetString("AlgoSpecific"))
                        End If
                        oLVI.SubItems.Add(KBInfo.Owner)
                        it = New ListViewItemTag(fiKBFile, KBInfo)
                        ' set the item object as tag
                        oLVI.Tag = it
                        ' Compares case-insensitively against the file names the method uses,
                        ' which are bare names, the same form UseKnowledgeBase passes. Setting
                        ' Checked raises ItemCheck, so the flag around it keeps that handler from
                        ' calling UseKnowledgeBase again.
                        If Not astrCheckedNames Is Nothing Then
                            For k = 0 To UBound(astrCheckedNames)
                                If String.Compare(fiKBFile.Name, astrCheckedNames(k), True) = 0 Then
                                    m_bSkipCheckEvents = True
                                    oLVI.Checked = True
                                    m_bSkipCheckEvents = False
                                End If
                            Next
                        End If
                    Catch ex As Exception
                        If (oLVI Is Nothing) Then
                            oLVI = New System.Windows.Forms.ListViewItem(fiKBFile.Name)
                            lviewKnowledgeBases.Items.Add(oLVI)
                            oLVI.SubItems.Add("")
                            oLVI.SubItems.Add(fiKBFile.LastWriteTime.ToString("g"))
                            ' "?" stands in the sample column and the exception message in the
                            ' type column; the tag keeps the message for the details pane.
                            oLVI.SubItems.Add("?")
                            oLVI.SubItems.Add(ex.Message)
                            ' Empty algorithm and owner, so the row sorts by every column.
                            oLVI.SubItems.Add("")
                            oLVI.SubItems.Add("")
                            it = New ListViewItemTag(fiKBFile, ex.Message)
                            ' set the item object as tag
                            oLVI.Tag = it
                        End If
                    End Try
                Next
            Next
        End If
        lviewKnowledgeBases.ListViewItemSorter = oSorter
        ' Sends the new per-type counts to the explorer bar, so it shows the folder totals after
        ' every reload.
        m_oKBExBar.UpdateKBFolders(m_AmountKBCount, m_IvDateKBCount, m_OrderKBCount)
    End Sub

    ''' <summary>
    ''' Sets the caption of each toolbar tool, looked up by the tool's key, to its localized
    ''' resource string, then has the shared toolbar helper define the accelerator keys for the
    ''' manager using the given key path.
    ''' </summary>
    Private Sub MenuInitialize()
        Dim tMng As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

        tMng = utmKnowledgeBase
        tMng.Tools("View").SharedProps.Caption = m_oResMgr.GetString("MenuView")
        tMng.Tools("Create").SharedProps.Caption = m_oResMgr.GetString("MenuCreate")
        tMng.Tools("Import").SharedProps.Caption = m_oResMgr.GetString("MenuImport")
        tMng.Tools("Delete").SharedProps.Caption = m_oResMgr.GetString("MenuDelete")
        tMng.Tools("Use Knowledge Base").SharedProps.Caption = m_oResMgr.GetString("MenuUseKnowledgeBase")
        tMng.Tools("Symbols").SharedProps.Caption = m_oResMgr.GetString("MenuSymbols")
        tMng.Tools("List").SharedProps.Caption = m_oResMgr.GetString("MenuList")
        tMng.Tools("Details").SharedProps.Caption = m_oResMgr.GetString("MenuDetails")
        tMng.Tools("ActivationCode").SharedProps.Caption = m_oResMgr.GetString("MenuActivationCode")
        tMng.Tools("Insert").SharedProps.Caption = m_oResMgr.GetString("MenuInsert")
        tMng.Tools("Generate").SharedProps.Caption = m_oResMgr.GetString("MenuGenerate")
        tMng.Tools("Display").SharedProps.Caption = m_oResMgr.GetString("MenuDisplay")
        tMng = Nothing

        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(utmKnowledgeBase, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' Refreshes the header label's colors and applies the captions again once the control is
    ''' loaded.
    ''' </summary>
    Private Sub ctlKnowledgeBaseDef_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modColorLabel.RefreshUltraLabel(lblHeader)
        MenuInitialize()
    End Sub

    ''' <summary>
    ''' Repaints the header label when the system colors change, so it follows the new theme.
    ''' </summary>
    Private Sub ctlKnowledgeBaseDef_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
        modColorLabel.RefreshUltraLabel(lblHeader)
    End Sub

    ''' <summary>
    ''' The explorer bar's commands call the same methods as the toolbar, so both behave the same
    ''' way.
    ''' </summary>
    Private Sub m_oKBExBar_OnCreateKnowledgeBase() Handles m_oKBExBar.OnCreateKnowledgeBase
        CreateKnowledgeBase()
    End Sub

    Private Sub m_oKBExBar_OnDeleteKnowledgeBase() Handles m_oKBExBar.OnDeleteKnowledgeBase
        DeleteKnowledgeBase()
    End Sub

    Private Sub m_oKBExBar_OnImportKnowledgeBase() Handles m_oKBExBar.OnImportKnowledgeBase
        ImportKnowledgeBase()
    End Sub

    ''' <summary>
    ''' With exactly one row selected, that row's details are shown; with none or several, the
    ''' explorer bar shows the folder counts from the last fill.
    ''' </summary>
    Private Sub lviewKnowledgeBases_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lviewKnowledgeBases.SelectedIndexChanged
        ' update status line with selected knowledge base information
        If lviewKnowledgeBases.SelectedItems.Count = 1 Then
            ' force update of status line
            Dim bInUse As Boolean = lviewKnowledgeBases.SelectedItems.Item(0).Checked
            Dim it As ListViewItemTag = CType(lviewKnowledgeBases.SelectedItems.Item(0).Tag, ListViewItemTag)
            m_oKBExBar.UpdateKBDetails(it.FileInfo, it.KBInfo, it.ErrMsg, bInUse)
        Else
            m_oKBExBar.UpdateKBFolders(m_AmountKBCount, m_IvDateKBCount, m_OrderKBCount)
        End If
    End Sub

    ''' <summary>
    ''' Clicks raised while BeforeToolDropdown sets a state button are ignored. "Use Knowledge Base"
    ''' only flips the first selected row's check box; the use or removal itself happens in
    ''' ItemCheck.
    ''' </summary>
    Private Sub utmKnowledgeBase_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmKnowledgeBase.ToolClick
        Dim sToolKey As String

        If m_bSkipToolEvents Then
            Exit Sub
        End If

        sToolKey = e.Tool.Key

        Select Case sToolKey
            Case "Symbols" : lviewKnowledgeBases.View = View.LargeIcon
            Case "List" : lviewKnowledgeBases.View = View.List
            Case "Details" : lviewKnowledgeBases.View = View.Details
            Case "Create" : CreateKnowledgeBase()
            Case "Import" : ImportKnowledgeBase()
            Case "Delete" : DeleteKnowledgeBase()
            Case "Use Knowledge Base" : lviewKnowledgeBases.SelectedItems.Item(0).Checked = Not lviewKnowledgeBases.SelectedItems.Item(0).Checked
            Case "Insert" : InsertLicense()
            Case "Generate" : GenerateLicense()
            Case "Display" : DisplayLicense()
        End Select
    End Sub

    ''' <summary>
    ''' Before a menu opens, "View" ticks the state button that matches the current list view, and
    ''' "KBListCtx" enables the context-menu tools according to the first selected row.
    ''' </summary>
    Private Sub utmKnowledgeBase_BeforeToolDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles utmKnowledgeBase.BeforeToolDropdown
        Dim bActive As Boolean
        Dim tState As Infragistics.Win.UltraWinToolbars.StateButtonTool = Nothing
        Dim LVItemTag As ListViewItemTag
        Dim bProtected As Boolean
        Dim bError As Boolean
        Dim sToolKey As String

        sToolKey = e.Tool.Key

        Select Case sToolKey
            Case "View"
                Select Case lviewKnowledgeBases.View
                    Case View.Details : tState = CType(utmKnowledgeBase.Tools("Details"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    Case View.List : tState = CType(utmKnowledgeBase.Tools("List"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    Case View.LargeIcon, View.SmallIcon : tState = CType(utmKnowledgeBase.Tools("Symbols"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                End Select
                ' The flag keeps this Checked change from reaching ToolClick as a view change.
                m_bSkipToolEvents = True
                tState.Checked = True
                m_bSkipToolEvents = False
            Case "KBListCtx"
                If lviewKnowledgeBases.SelectedItems.Count = 0 Then
                    utmKnowledgeBase.Tools("Delete").SharedProps.Enabled = False
                    utmKnowledgeBase.Tools("Use Knowledge Base").SharedProps.Enabled = False
                Else
                    ' The explorer bar decides whether Delete is allowed for the selection.
                    utmKnowledgeBase.Tools("Delete").SharedProps.Enabled = m_oKBExBar.AllowDeleteKnowledgeBase
                    bActive = True
                    LVItemTag = CType(lviewKnowledgeBases.SelectedItems.Item(0).Tag, ListViewItemTag)

                    ' The other tools are disabled for an error row or a read-only project; Create
                    ' and Import also follow this rule, even though they do not act on the row.
                    If LVItemTag.KBInfo Is Nothing Then
                        bActive = False
                    Else
                        bActive = Not m_oProject.ReadOnly
                    End If

                    utmKnowledgeBase.Tools("Use Knowledge Base").SharedProps.Enabled = bActive
                    utmKnowledgeBase.Tools("Create").SharedProps.Enabled = bActive
                    utmKnowledgeBase.Tools("Import").SharedProps.Enabled = bActive
                    utmKnowledgeBase.Tools("ActivationCode").SharedProps.Enabled = bActive

                    If bActive = True Then
                        bProtected = False
                        bError = False
                        bProtected = LVItemTag.KBInfo.IsLicenseProtected

                        ' Insert and Display need a protected base that is in use, while Generate
                        ' needs only protection; for example, a protected row that is unchecked
                        ' enables Generate alone.
                        If bProtected = True Then
                            bError = lviewKnowledgeBases.SelectedItems.Item(0).Checked
                        End If

                        utmKnowledgeBase.Tools("Insert").SharedProps.Enabled = bError
                        utmKnowledgeBase.Tools("Display").SharedProps.Enabled = bError
                        utmKnowledgeBase.Tools("Generate").SharedProps.Enabled = bProtected
                    Else
                        utmKnowledgeBase.Tools("Insert").SharedProps.Enabled = False
                        utmKnowledgeBase.Tools("Display").SharedProps.Enabled = False
                        utmKnowledgeBase.Tools("Generate").SharedProps.Enabled = False
                    End If
                    ' The state button shows the first selected row's check box, and the flag
                    ' keeps ToolClick from toggling it back.
                    tState = CType(utmKnowledgeBase.Tools("Use Knowledge Base"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    m_bSkipToolEvents = True
                    tState.Checked = lviewKnowledgeBases.SelectedItems.Item(0).Checked
                    m_bSkipToolEvents = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Runs before the check box changes, so e.NewValue is the coming state while the row's Checked
    ''' still holds the old one. Checks set by FillKBList and checks made while the control is
    ''' hidden are ignored.
    ''' </summary>
    Private Sub lviewKnowledgeBases_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lviewKnowledgeBases.ItemCheck
        Dim bInUse As Boolean
        Dim KBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo
        Dim sCombString As String

        If m_bSkipCheckEvents = True Or m_bControlVisible = False Then
            Exit Sub
        End If

        Dim it As ListViewItemTag = CType(lviewKnowledgeBases.Items(e.Index).Tag, ListViewItemTag)
        ' get kb info entry corresponding to that file
        If Not it Is Nothing Then
            KBInfo = it.KBInfo
            If e.NewValue = CheckState.Checked Then
                If KBInfo Is Nothing Then
                    sCombString = String.Format(m_oResMgr.GetString("CannotReadKB"), it.FileInfo.Name)
                    MsgBox(sCombString, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                    ' Setting the new value back to the current one cancels the check, so an error
                    ' row can never be shown as in use.
                    e.NewValue = e.CurrentValue
                    Exit Sub
                Else
                    UseKnowledgeBase(KBInfo)
                    bInUse = True
                End If
            ElseIf Not KBInfo Is Nothing Then
                RemoveKnowledgeBase(KBInfo)
                bInUse = False
            End If

            ' The details use bInUse from this handler, because the row's Checked still has the
            ' old value at this point. An unchecked error row reaches here with bInUse False.
            m_oKBExBar.UpdateKBDetails(it.FileInfo, it.KBInfo, it.ErrMsg, bInUse)
        End If
    End Sub

    ''' <summary>
    ''' Clicking a new column sorts by it in the current direction, and clicking the same column
    ''' again reverses the direction; for example, name ascending becomes name descending, and a
    ''' click on the date column then sorts dates descending.
    ''' </summary>
    Private Sub lviewKnowledgeBases_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lviewKnowledgeBases.ColumnClick
        Dim oSorter As ListViewItemComparer

        oSorter = CType(lviewKnowledgeBases.ListViewItemSorter, ListViewItemComparer)
        If Not oSorter Is Nothing Then
            If oSorter.col <> e.Column Then
                oSorter.col = e.Column
            ElseIf oSorter.Sorting = Windows.Forms.SortOrder.Ascending Then
                oSorter.Sorting = Windows.Forms.SortOrder.Descending
            Else
                oSorter.Sorting = Windows.Forms.SortOrder.Ascending
            End If
        End If
        lviewKnowledgeBases.Sort()
    End Sub

    ''' <summary>
    ''' Keeps m_bControlVisible current, so ItemCheck ignores check changes made while the control
    ''' is hidden.
    ''' </summary>
    Private Sub ctlKnowledgeBaseDef_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        m_bControlVisible = Me.Visible
    End Sub

    ''' <summary>
    ''' The explorer bar's license commands go to the same methods the toolbar uses.
    ''' </summary>
    Private Sub m_oKBExBar_OnDisplayLicense() Handles m_oKBExBar.OnDisplayLicense
        DisplayLicense()
    End Sub

    Private Sub m_oKBExBar_OnGenerateLicense() Handles m_oKBExBar.OnGenerateLicense
        GenerateLicense()
    End Sub

    Private Sub m_oKBExBar_OnInsertLicense() Handles m_oKBExBar.OnInsertLicense
        InsertLicense()
    End Sub
End Class
