Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Win.Misc
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Locator.modExtrTrainSet
Imports Galtarix.ProjectExtension.modInvoiceTraining
Imports Infragistics.Win
Partial Friend Class dlgProgress
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents lblCount As System.Windows.Forms.Label
    Public WithEvents lblStateMsg As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents UltraProgressBar1 As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(dlgProgress))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblCount = New System.Windows.Forms.Label
        Me.lblStateMsg = New System.Windows.Forms.Label
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton
        Me.UltraProgressBar1 = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblCount
        '
        Me.lblCount.AccessibleDescription = resources.GetString("lblCount.AccessibleDescription")
        Me.lblCount.AccessibleName = resources.GetString("lblCount.AccessibleName")
        Me.lblCount.Anchor = CType(resources.GetObject("lblCount.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblCount.AutoSize = CType(resources.GetObject("lblCount.AutoSize"), Boolean)
        Me.lblCount.BackColor = System.Drawing.SystemColors.Control
        Me.lblCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCount.Dock = CType(resources.GetObject("lblCount.Dock"), System.Windows.Forms.DockStyle)
        Me.lblCount.Enabled = CType(resources.GetObject("lblCount.Enabled"), Boolean)
        Me.lblCount.Font = CType(resources.GetObject("lblCount.Font"), System.Drawing.Font)
        Me.lblCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCount.Image = CType(resources.GetObject("lblCount.Image"), System.Drawing.Image)
        Me.lblCount.ImageAlign = CType(resources.GetObject("lblCount.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblCount.ImageIndex = CType(resources.GetObject("lblCount.ImageIndex"), Integer)
        Me.lblCount.ImeMode = CType(resources.GetObject("lblCount.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblCount.Location = CType(resources.GetObject("lblCount.Location"), System.Drawing.Point)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.RightToLeft = CType(resources.GetObject("lblCount.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblCount.Size = CType(resources.GetObject("lblCount.Size"), System.Drawing.Size)
        Me.lblCount.TabIndex = CType(resources.GetObject("lblCount.TabIndex"), Integer)
        Me.lblCount.Text = resources.GetString("lblCount.Text")
        Me.lblCount.TextAlign = CType(resources.GetObject("lblCount.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.lblCount, resources.GetString("lblCount.ToolTip"))
        Me.lblCount.Visible = CType(resources.GetObject("lblCount.Visible"), Boolean)
        '
        'lblStateMsg
        '
        Me.lblStateMsg.AccessibleDescription = resources.GetString("lblStateMsg.AccessibleDescription")
        Me.lblStateMsg.AccessibleName = resources.GetString("lblStateMsg.AccessibleName")
        Me.lblStateMsg.Anchor = CType(resources.GetObject("lblStateMsg.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblStateMsg.AutoSize = CType(resources.GetObject("lblStateMsg.AutoSize"), Boolean)
        Me.lblStateMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblStateMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStateMsg.Dock = CType(resources.GetObject("lblStateMsg.Dock"), System.Windows.Forms.DockStyle)
        Me.lblStateMsg.Enabled = CType(resources.GetObject("lblStateMsg.Enabled"), Boolean)
        Me.lblStateMsg.Font = CType(resources.GetObject("lblStateMsg.Font"), System.Drawing.Font)
        Me.lblStateMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStateMsg.Image = CType(resources.GetObject("lblStateMsg.Image"), System.Drawing.Image)
        Me.lblStateMsg.ImageAlign = CType(resources.GetObject("lblStateMsg.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblStateMsg.ImageIndex = CType(resources.GetObject("lblStateMsg.ImageIndex"), Integer)
        Me.lblStateMsg.ImeMode = CType(resources.GetObject("lblStateMsg.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblStateMsg.Location = CType(resources.GetObject("lblStateMsg.Location"), System.Drawing.Point)
        Me.lblStateMsg.Name = "lblStateMsg"
        Me.lblStateMsg.RightToLeft = CType(resources.GetObject("lblStateMsg.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblStateMsg.Size = CType(resources.GetObject("lblStateMsg.Size"), System.Drawing.Size)
        Me.lblStateMsg.TabIndex = CType(resources.GetObject("lblStateMsg.TabIndex"), Integer)
        Me.lblStateMsg.Text = resources.GetString("lblStateMsg.Text")
        Me.lblStateMsg.TextAlign = CType(resources.GetObject("lblStateMsg.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.lblStateMsg, resources.GetString("lblStateMsg.ToolTip"))
        Me.lblStateMsg.Visible = CType(resources.GetObject("lblStateMsg.Visible"), Boolean)
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = resources.GetString("btnCancel.AccessibleDescription")
        Me.btnCancel.AccessibleName = resources.GetString("btnCancel.AccessibleName")
        Me.btnCancel.Anchor = CType(resources.GetObject("btnCancel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackgroundImage = CType(resources.GetObject("btnCancel.BackgroundImage"), System.Drawing.Image)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Dock = CType(resources.GetObject("btnCancel.Dock"), System.Windows.Forms.DockStyle)
        Me.btnCancel.Enabled = CType(resources.GetObject("btnCancel.Enabled"), Boolean)
        Me.btnCancel.Font = CType(resources.GetObject("btnCancel.Font"), System.Drawing.Font)
        Me.btnCancel.ImeMode = CType(resources.GetObject("btnCancel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnCancel.Location = CType(resources.GetObject("btnCancel.Location"), System.Drawing.Point)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = CType(resources.GetObject("btnCancel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnCancel.Size = CType(resources.GetObject("btnCancel.Size"), System.Drawing.Size)
        Me.btnCancel.TabIndex = CType(resources.GetObject("btnCancel.TabIndex"), Integer)
        Me.btnCancel.Text = resources.GetString("btnCancel.Text")
        Me.ToolTip1.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        Me.btnCancel.Visible = CType(resources.GetObject("btnCancel.Visible"), Boolean)
        '
        'UltraProgressBar1
        '
        Me.UltraProgressBar1.AccessibleDescription = resources.GetString("UltraProgressBar1.AccessibleDescription")
        Me.UltraProgressBar1.AccessibleName = resources.GetString("UltraProgressBar1.AccessibleName")
        Me.UltraProgressBar1.Anchor = CType(resources.GetObject("UltraProgressBar1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.UltraProgressBar1.BackgroundImage = CType(resources.GetObject("UltraProgressBar1.BackgroundImage"), System.Drawing.Image)
        Me.UltraProgressBar1.Dock = CType(resources.GetObject("UltraProgressBar1.Dock"), System.Windows.Forms.DockStyle)
        Me.UltraProgressBar1.Enabled = CType(resources.GetObject("UltraProgressBar1.Enabled"), Boolean)
        Me.UltraProgressBar1.Font = CType(resources.GetObject("UltraProgressBar1.Font"), System.Drawing.Font)
        Me.UltraProgressBar1.ImeMode = CType(resources.GetObject("UltraProgressBar1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.UltraProgressBar1.Location = CType(resources.GetObject("UltraProgressBar1.Location"), System.Drawing.Point)
        Me.UltraProgressBar1.Name = "UltraProgressBar1"
        Me.UltraProgressBar1.RightToLeft = CType(resources.GetObject("UltraProgressBar1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.UltraProgressBar1.Size = CType(resources.GetObject("UltraProgressBar1.Size"), System.Drawing.Size)
        Me.UltraProgressBar1.TabIndex = CType(resources.GetObject("UltraProgressBar1.TabIndex"), Integer)
        Me.UltraProgressBar1.Text = resources.GetString("UltraProgressBar1.Text")
        Me.ToolTip1.SetToolTip(Me.UltraProgressBar1, resources.GetString("UltraProgressBar1.ToolTip"))
        Me.UltraProgressBar1.Visible = CType(resources.GetObject("UltraProgressBar1.Visible"), Boolean)
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'dlgProgress
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.ControlBox = False
        Me.Controls.Add(Me.UltraProgressBar1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.lblStateMsg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "dlgProgress"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
