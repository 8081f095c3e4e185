Partial Class ctlKnowledgeBaseExBarCtrl
  Inherits System.Windows.Forms.UserControl

  'UserControl reemplaza a Dispose para limpiar la lista de componentes.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Requerido por el Diseñador de Windows Forms
  Private components As System.ComponentModel.IContainer

  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
  Friend WithEvents uebKnowledge As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar

  'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
  'Puede modificarse utilizando el Diseñador de Windows Forms.  
  'No lo modifique con el editor de código.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim KnowledgeGroups_Group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
    Dim KnowledgeBases_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim KnowledgeBases_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim TrainFolder_Default_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim TrainFolder_Default_Item_Appearances As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim TrainFolder_Default_Item_CheckedAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Tasks_Group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
    Dim CreateKnowledgeBase_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim CreateKnowledgeBase_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ImportKnowledgeBase_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim ImportKnowledgeBase_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim DeleteKnowledgeBase_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim DeleteKnowledgeBase_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Separator_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim DisplayLicense_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim InsertLicense_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim GenerateLicense_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim NewTrainFolder_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim NewTrainFolder_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlKnowledgeBaseExBarCtrl))
    Dim SetAsDefault_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim SetAsDefault_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim ExcludeFromTraining_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim ExcludeFromTraining_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim IncludeForTraining_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim IncludeForTraining_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Rename_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim Rename_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim DeleteTrainFolder_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim DeleteTrainFolder_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Details_Group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
    Dim Filename_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim Filename_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim State_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim State_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Type_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim Date_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim Description_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim DocCount_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim Algorithm_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim Owner_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim TrainFolderDefault_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim TrainFolderDefault_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim TrainFolderExcluded_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim TrainFolderExcluded_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim TrainFolderDocumentCount_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim Invalid_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim Invalid_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Valid_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim Valid_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim TrainFolderPath_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim WriteProtection_Item As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Dim WriteProtection_Item_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Me.uebKnowledge = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    CType(Me.uebKnowledge, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'uebKnowledge
    '
    Me.uebKnowledge.Dock = System.Windows.Forms.DockStyle.Fill
    KnowledgeBases_Item.Checked = True
    KnowledgeBases_Item.Key = "KnowledgeBases"
    KnowledgeBases_Item_Appearance.Image = 14
    KnowledgeBases_Item.Settings.AppearancesSmall.Appearance = KnowledgeBases_Item_Appearance
    KnowledgeBases_Item.Text = "Knowledge Bases"
    KnowledgeBases_Item.Visible = False
    TrainFolder_Default_Item.Key = "TrainFolder_Default"
    TrainFolder_Default_Item_Appearances.Image = 8
    TrainFolder_Default_Item.Settings.AppearancesSmall.Appearance = TrainFolder_Default_Item_Appearances
    TrainFolder_Default_Item_CheckedAppearance.Image = 9
    TrainFolder_Default_Item.Settings.AppearancesSmall.CheckedAppearance = TrainFolder_Default_Item_CheckedAppearance
    TrainFolder_Default_Item.Text = "Default"
    TrainFolder_Default_Item.Visible = False
    KnowledgeGroups_Group.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {KnowledgeBases_Item, TrainFolder_Default_Item})
    KnowledgeGroups_Group.ItemSettings.AllowDragCopy = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
    KnowledgeGroups_Group.ItemSettings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
    KnowledgeGroups_Group.ItemSettings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.StateButton
    KnowledgeGroups_Group.Key = "KnowledgeGroups"
    KnowledgeGroups_Group.Settings.AllowDrag = Infragistics.Win.DefaultableBoolean.False
    KnowledgeGroups_Group.Settings.AllowEdit = Infragistics.Win.DefaultableBoolean.False
    KnowledgeGroups_Group.Settings.AllowItemUncheck = Infragistics.Win.DefaultableBoolean.False
    KnowledgeGroups_Group.Text = "Knowledge Groups"
    CreateKnowledgeBase_Item.Key = "CreateKnowledgeBase"
    CreateKnowledgeBase_Item_Appearance.Image = 0
    CreateKnowledgeBase_Item.Settings.AppearancesSmall.Appearance = CreateKnowledgeBase_Item_Appearance
    CreateKnowledgeBase_Item.Text = "Create Knowledge Base..."
    CreateKnowledgeBase_Item.Visible = False
    ImportKnowledgeBase_Item.Key = "ImportKnowledgeBase"
    ImportKnowledgeBase_Item_Appearance.Image = 1
    ImportKnowledgeBase_Item.Settings.AppearancesSmall.Appearance = ImportKnowledgeBase_Item_Appearance
    ImportKnowledgeBase_Item.Text = "Import Knowledge Base..."
    ImportKnowledgeBase_Item.Visible = False
    DeleteKnowledgeBase_Item.Key = "DeleteKnowledgeBase"
    DeleteKnowledgeBase_Item_Appearance.Image = 2
    DeleteKnowledgeBase_Item.Settings.AppearancesSmall.Appearance = DeleteKnowledgeBase_Item_Appearance
    DeleteKnowledgeBase_Item.Text = "Delete Knowledge Base"
    DeleteKnowledgeBase_Item.Visible = False
    Separator_Item.Key = "Separator"
    Separator_Item.Settings.SeparatorStyle = Infragistics.Win.UltraWinExplorerBar.SeparatorStyle.Standard
    Separator_Item.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Separator
    Separator_Item.Visible = False
    DisplayLicense_Item.Key = "DisplayLicense"
    DisplayLicense_Item.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.False
    DisplayLicense_Item.Text = "Display License..."
    DisplayLicense_Item.Visible = False
    InsertLicense_Item.Key = "InsertLicense"
    InsertLicense_Item.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.False
    InsertLicense_Item.Text = "Insert License..."
    InsertLicense_Item.Visible = False
    GenerateLicense_Item.Key = "GenerateLicense"
    GenerateLicense_Item.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.False
    GenerateLicense_Item.Text = "Generate License..."
    GenerateLicense_Item.Visible = False
    NewTrainFolder_Item.Key = "NewTrainFolder"
    NewTrainFolder_Item_Appearance.Image = resources.GetObject("Appearance7.Image")
    NewTrainFolder_Item.Settings.AppearancesSmall.Appearance = NewTrainFolder_Item_Appearance
    NewTrainFolder_Item.Text = "New Train Folder"
    NewTrainFolder_Item.Visible = False
    SetAsDefault_Item.Key = "SetAsDefault"
    SetAsDefault_Item_Appearance.Image = 8
    SetAsDefault_Item.Settings.AppearancesSmall.Appearance = SetAsDefault_Item_Appearance
    SetAsDefault_Item.Text = "Set As Default"
    SetAsDefault_Item.Visible = False
    ExcludeFromTraining_Item.Key = "ExcludeFromTraining"
    ExcludeFromTraining_Item_Appearance.Image = 10
    ExcludeFromTraining_Item.Settings.AppearancesSmall.Appearance = ExcludeFromTraining_Item_Appearance
    ExcludeFromTraining_Item.Text = "Exclude From Training"
    ExcludeFromTraining_Item.Visible = False
    IncludeForTraining_Item.Key = "IncludeForTraining"
    IncludeForTraining_Item_Appearance.Image = resources.GetObject("Appearance10.Image")
    IncludeForTraining_Item.Settings.AppearancesSmall.Appearance = IncludeForTraining_Item_Appearance
    IncludeForTraining_Item.Text = "Include For Training"
    IncludeForTraining_Item.Visible = False
    Rename_Item.Key = "Rename"
    Rename_Item_Appearance.Image = resources.GetObject("Appearance11.Image")
    Rename_Item.Settings.AppearancesSmall.Appearance = Rename_Item_Appearance
    Rename_Item.Text = "Rename"
    Rename_Item.Visible = False
    DeleteTrainFolder_Item.Key = "DeleteTrainFolder"
    DeleteTrainFolder_Item_Appearance.Image = resources.GetObject("Appearance12.Image")
    DeleteTrainFolder_Item.Settings.AppearancesSmall.Appearance = DeleteTrainFolder_Item_Appearance
    DeleteTrainFolder_Item.Text = "Delete Train Folder"
    DeleteTrainFolder_Item.Visible = False
    Tasks_Group.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {CreateKnowledgeBase_Item, ImportKnowledgeBase_Item, DeleteKnowledgeBase_Item, Separator_Item, DisplayLicense_Item, InsertLicense_Item, GenerateLicense_Item, NewTrainFolder_Item, SetAsDefault_Item, ExcludeFromTraining_Item, IncludeForTraining_Item, Rename_Item, DeleteTrainFolder_Item})
    Tasks_Group.ItemSettings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
    Tasks_Group.Key = "Tasks"
    Tasks_Group.Text = "Tasks"
    Filename_Item.Key = "Filename"
    Filename_Item_Appearance.FontData.BoldAsString = "True"
    Filename_Item_Appearance.FontData.Name = "Arial"
    Filename_Item.Settings.AppearancesSmall.Appearance = Filename_Item_Appearance
    Filename_Item.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Label
    Filename_Item.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.False
    Filename_Item.Text = "GermanAmount.knb"
    Filename_Item.Visible = False
    State_Item.Key = "State"
    State_Item_Appearance.Image = 3
    State_Item.Settings.AppearancesSmall.Appearance = State_Item_Appearance
    State_Item.Text = "State: active"
    State_Item.Visible = False
    Type_Item.Key = "Type"
    Type_Item.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Label
    Type_Item.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.False
    Type_Item.Text = "Type: Amounts"
    Type_Item.Visible = False
    Date_Item.Key = "Date"
    Date_Item.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.False
    Date_Item.Text = "Date created: 13.12.2003"
    Date_Item.Visible = False
    Description_Item.Key = "Description"
    Description_Item.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.False
    Description_Item.Text = "Description: German Invoices"
    Description_Item.Visible = False
    DocCount_Item.Key = "DocCount"
    DocCount_Item.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.False
    DocCount_Item.Text = "Document count: 1324 "
    DocCount_Item.Visible = False
    Algorithm_Item.Key = "Algorithm"
    Algorithm_Item.Text = "Algorithm"
    Algorithm_Item.Visible = False
    Owner_Item.Key = "Owner"
    Owner_Item.Settings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.False
    Owner_Item.Text = "Owner: Example Software Ltd."
    Owner_Item.Visible = False
    TrainFolderDefault_Item.Key = "TrainFolderDefault"
    TrainFolderDefault_Item_Appearance.Image = 15
    TrainFolderDefault_Item.Settings.AppearancesSmall.Appearance = TrainFolderDefault_Item_Appearance
    TrainFolderDefault_Item.Text = "Default"
    TrainFolderDefault_Item.Visible = False
    TrainFolderExcluded_Item.Key = "TrainFolderExcluded"
    TrainFolderExcluded_Item_Appearance.Image = 16
    TrainFolderExcluded_Item.Settings.AppearancesSmall.Appearance = TrainFolderExcluded_Item_Appearance
    TrainFolderExcluded_Item.Text = "Excluded"
    TrainFolderExcluded_Item.Visible = False
    TrainFolderDocumentCount_Item.Key = "TrainFolderDocumentCount"
    TrainFolderDocumentCount_Item.Text = "Document count: 23"
    TrainFolderDocumentCount_Item.Visible = False
    Invalid_Item.Key = "Invalid"
    Invalid_Item_Appearance.Image = resources.GetObject("Appearance17.Image")
    Invalid_Item.Settings.AppearancesSmall.Appearance = Invalid_Item_Appearance
    Invalid_Item.Text = "Thereof invalid:"
    Invalid_Item.Visible = False
    Valid_Item.Key = "Valid"
    Valid_Item_Appearance.Image = resources.GetObject("Appearance18.Image")
    Valid_Item.Settings.AppearancesSmall.Appearance = Valid_Item_Appearance
    Valid_Item.Text = "All documents are valid."
    Valid_Item.Visible = False
    TrainFolderPath_Item.Key = "TrainFolderPath"
    TrainFolderPath_Item.Text = "Path: c:\Project1\Training\Default"
    TrainFolderPath_Item.Visible = False
    WriteProtection_Item.Key = "WriteProtection"
    WriteProtection_Item_Appearance.Image = resources.GetObject("Appearance19.Image")
    WriteProtection_Item.Settings.AppearancesSmall.Appearance = WriteProtection_Item_Appearance
    WriteProtection_Item.Text = "Project is write protected."
    WriteProtection_Item.Visible = False
    Details_Group.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {Filename_Item, State_Item, Type_Item, Date_Item, Description_Item, DocCount_Item, Algorithm_Item, Owner_Item, TrainFolderDefault_Item, TrainFolderExcluded_Item, TrainFolderDocumentCount_Item, Invalid_Item, Valid_Item, TrainFolderPath_Item, WriteProtection_Item})
    Details_Group.ItemSettings.MaxLines = 3
    Details_Group.ItemSettings.ReserveImageSpace = Infragistics.Win.DefaultableBoolean.False
    Details_Group.ItemSettings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Label
    Details_Group.ItemSettings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.False
    Details_Group.Key = "Details"
    Details_Group.Text = "Details"
    Me.uebKnowledge.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {KnowledgeGroups_Group, Tasks_Group, Details_Group})
    Me.uebKnowledge.GroupSettings.HotTracking = Infragistics.Win.DefaultableBoolean.False
    Me.uebKnowledge.GroupSpacing = 5
    Me.uebKnowledge.ImageListSmall = Me.ImageList1
    Me.uebKnowledge.Location = New System.Drawing.Point(0, 0)
    Me.uebKnowledge.Margins.Bottom = 5
    Me.uebKnowledge.Margins.Left = 5
    Me.uebKnowledge.Margins.Right = 5
    Me.uebKnowledge.Margins.Top = 5
    Me.uebKnowledge.Name = "uebKnowledge"
    Me.uebKnowledge.NavigationAllowGroupReorder = False
    Me.uebKnowledge.ShowDefaultContextMenu = False
    Me.uebKnowledge.Size = New System.Drawing.Size(240, 664)
    Me.uebKnowledge.TabIndex = 0
    Me.uebKnowledge.ViewStyle = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle.Office2003
    '
    'ImageList1
    '
    Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
    Me.ImageList1.Images.SetKeyName(0, "")
    Me.ImageList1.Images.SetKeyName(1, "")
    Me.ImageList1.Images.SetKeyName(2, "")
    Me.ImageList1.Images.SetKeyName(3, "")
    Me.ImageList1.Images.SetKeyName(4, "")
    Me.ImageList1.Images.SetKeyName(5, "")
    Me.ImageList1.Images.SetKeyName(6, "")
    Me.ImageList1.Images.SetKeyName(7, "")
    Me.ImageList1.Images.SetKeyName(8, "")
    Me.ImageList1.Images.SetKeyName(9, "")
    Me.ImageList1.Images.SetKeyName(10, "")
    Me.ImageList1.Images.SetKeyName(11, "")
    Me.ImageList1.Images.SetKeyName(12, "")
    Me.ImageList1.Images.SetKeyName(13, "")
    Me.ImageList1.Images.SetKeyName(14, "")
    Me.ImageList1.Images.SetKeyName(15, "")
    Me.ImageList1.Images.SetKeyName(16, "")
    '
    'ctlKnowledgeBaseExBarCtrl
    '
    Me.BackColor = System.Drawing.Color.White
    Me.Controls.Add(Me.uebKnowledge)
    Me.Name = "ctlKnowledgeBaseExBarCtrl"
    Me.Size = New System.Drawing.Size(240, 664)
    CType(Me.uebKnowledge, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
