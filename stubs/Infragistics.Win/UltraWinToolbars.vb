' Stand-in for a third-party Windows Forms control library (Infragistics.Win.UltraWinToolbars):
' a toolbars manager whose tools share their properties by key, shown as a MenuStrip, ToolStrips
' and ContextMenuStrips. A small working replacement with only the members part 004 calls; not
' the vendor's library.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace UltraWinToolbars

    Public Enum ToolbarStyle
        [Default]
        Office2000
        Office2003
    End Enum

    Public Enum DockedPosition
        Top
        Bottom
        Left
        Right
    End Enum

    Public Enum ToolDisplayStyle
        [Default]
        ImageOnlyOnToolbars
        TextOnlyAlways
        ImageAndText
    End Enum

    Public Enum StateButtonMenuDisplayStyle
        [Default]
        DisplayCheckmark
        DisplayToolImage
    End Enum

    Public Class ToolEventArgs
        Inherits EventArgs
        Public ReadOnly Property Tool As ToolBase

        Public Sub New(ByVal tool As ToolBase)
            Me.Tool = tool
        End Sub
    End Class

    Public Class ToolClickEventArgs
        Inherits ToolEventArgs

        Public Sub New(ByVal tool As ToolBase)
            MyBase.New(tool)
        End Sub
    End Class

    Public Class BeforeToolDropdownEventArgs
        Inherits ToolEventArgs

        Public Sub New(ByVal tool As ToolBase)
            MyBase.New(tool)
        End Sub
    End Class

    Public Class BeforeToolbarListDropdownEventArgs
        Inherits CancelEventArgs
    End Class

    ''' <summary>
    ''' The properties that every tool of one key shares: a tool placed in a toolbar or menu uses
    ''' those of the manager's tool with its key (set on either, seen on both).
    ''' </summary>
    Public Class SharedProps
        Private ReadOnly m_Tool As ToolBase
        Private m_Caption As String
        Private m_Enabled As Boolean = True
        Private m_Visible As Boolean = True
        Friend Checked As Boolean

        Friend Sub New(ByVal tool As ToolBase)
            m_Tool = tool
        End Sub

        Friend Sub Notify()
            Dim m As UltraToolbarsManager = m_Tool.Manager
            If m IsNot Nothing Then m.Sync(m_Tool.Key)
        End Sub

        Public Property Caption() As String
            Get
                Return m_Caption
            End Get
            Set(ByVal value As String)
                m_Caption = value
                Notify()
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return m_Enabled
            End Get
            Set(ByVal value As Boolean)
                m_Enabled = value
                Notify()
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                Notify()
            End Set
        End Property

        ''' <summary>Set before the toolbars are shown, as are the appearances.</summary>
        Public Property Shortcut As Shortcut
        Public Property ToolTipText As String
        Public Property DisplayStyle As ToolDisplayStyle
        Public Property Category As String
        Public Property CustomizerCaption As String
        Public Property CustomizerDescription As String
        Public ReadOnly Property AppearancesSmall As New AppearancesSmall
    End Class

    ''' <summary>What belongs to one placement of a tool only.</summary>
    Public Class InstanceProps
        Public Property IsFirstInGroup As Boolean
        ''' <summary>When set, shown instead of the shared caption.</summary>
        Public Property Caption As String
    End Class

    Public MustInherit Class ToolBase
        Private ReadOnly m_Own As SharedProps
        ''' <summary>The manager, toolbar or popup menu that holds this tool.</summary>
        Friend Parent As Object

        Protected Sub New(ByVal key As String)
            Me.Key = key
            m_Own = New SharedProps(Me)
        End Sub

        Public ReadOnly Property Key As String
        Public Property Tag As Object
        Public ReadOnly Property InstanceProps As New InstanceProps

        Public ReadOnly Property SharedProps() As SharedProps
            Get
                Dim r As ToolBase = Root()
                Return If(r Is Nothing, m_Own, r.m_Own)
            End Get
        End Property

        Friend ReadOnly Property Manager() As UltraToolbarsManager
            Get
                If TypeOf Parent Is UltraToolbarsManager Then Return CType(Parent, UltraToolbarsManager)
                If TypeOf Parent Is UltraToolbar Then Return CType(Parent, UltraToolbar).Manager
                If TypeOf Parent Is ToolBase Then Return CType(Parent, ToolBase).Manager
                Return Nothing
            End Get
        End Property

        ''' <summary>The manager's tool of this key, whose properties this one shares.</summary>
        Friend Function Root() As ToolBase
            Dim m As UltraToolbarsManager = Manager
            Return If(m Is Nothing, Nothing, m.Tools.Find(Key))
        End Function
    End Class

    Public Class ButtonTool
        Inherits ToolBase

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class PopupMenuTool
        Inherits ToolBase

        Public ReadOnly Property Tools As KeyedItems(Of ToolBase)

        Public Sub New(ByVal key As String)
            MyBase.New(key)
            Tools = New KeyedItems(Of ToolBase)(Function(t) t.Key, Sub(t) If t IsNot Nothing Then t.Parent = Me)
        End Sub

        ''' <summary>The tools shown in this menu: those of the manager's popup of this key.</summary>
        Friend Function Shown() As KeyedItems(Of ToolBase)
            Dim r As PopupMenuTool = TryCast(Root(), PopupMenuTool)
            Return If(r Is Nothing, Tools, r.Tools)
        End Function
    End Class

    ''' <summary>A tool that stays down when checked; in an option set, checking one releases the others.</summary>
    Public Class StateButtonTool
        Inherits ToolBase

        Public Property OptionSetKey As String
        Public Property MenuDisplayStyle As StateButtonMenuDisplayStyle

        Public Sub New(ByVal key As String, Optional ByVal optionSetKey As String = "")
            MyBase.New(key)
            Me.OptionSetKey = optionSetKey
        End Sub

        ''' <summary>Setting it raises the manager's ToolClick when the state changes.</summary>
        Public Property Checked() As Boolean
            Get
                Return SharedProps.Checked
            End Get
            Set(ByVal value As Boolean)
                SetChecked(value, True)
            End Set
        End Property

        Friend Sub SetChecked(ByVal value As Boolean, ByVal raise As Boolean)
            Dim p As SharedProps = SharedProps
            If p.Checked = value Then Return
            p.Checked = value
            Dim m As UltraToolbarsManager = Manager
            Dim setKey As String = SetKeyOf(Me)
            If value AndAlso m IsNot Nothing AndAlso setKey <> "" Then
                For Each t As ToolBase In m.Tools
                    Dim other As StateButtonTool = TryCast(t, StateButtonTool)
                    If other IsNot Nothing AndAlso other.SharedProps IsNot p AndAlso
                        String.Equals(SetKeyOf(other), setKey, StringComparison.OrdinalIgnoreCase) Then other.SetChecked(False, False)
                Next
            End If
            p.Notify()
            If raise AndAlso m IsNot Nothing Then m.OnToolClick(Me)
        End Sub

        Friend Shared Function SetKeyOf(ByVal tool As StateButtonTool) As String
            Dim r As StateButtonTool = If(TryCast(tool.Root(), StateButtonTool), tool)
            Return If(r.OptionSetKey, "")
        End Function
    End Class

    Public Class OptionSet
        Public ReadOnly Property Key As String
        Public Property AllowAllUp As Boolean = True

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub
    End Class

    Public Class ToolbarSettings
        ''' <summary>
        ''' These settings are stored and never read, so this stub offers no customizing, floating,
        ''' hiding or re-docking of toolbars by the user, all of which Infragistics toolbars support
        ''' when allowed.
        ''' </summary>
        Public Property AllowCustomize As DefaultableBoolean
        Public Property AllowDockBottom As DefaultableBoolean
        Public Property AllowDockLeft As DefaultableBoolean
        Public Property AllowDockRight As DefaultableBoolean
        Public Property AllowFloating As DefaultableBoolean
        Public Property AllowHiding As DefaultableBoolean
    End Class

    ''' <summary>A toolbar, docked at the top; the one that IsMainMenuBar is shown as the menu bar.</summary>
    Public Class UltraToolbar
        Private m_Visible As Boolean = True
        Private m_Row, m_Column As Integer
        Friend Manager As UltraToolbarsManager
        Friend Strip As ToolStrip

        Public ReadOnly Property Key As String
        Public ReadOnly Property NonInheritedTools As KeyedItems(Of ToolBase)
        Public ReadOnly Property Settings As New ToolbarSettings
        Public Property IsMainMenuBar As Boolean
        Public Property ShowInToolbarList As Boolean = True
        Public Property Text As String

        Public Sub New(ByVal key As String)
            Me.Key = key
            NonInheritedTools = New KeyedItems(Of ToolBase)(Function(t) t.Key, Sub(t) If t IsNot Nothing Then t.Parent = Me)
        End Sub

        Public ReadOnly Property Tools() As KeyedItems(Of ToolBase)
            Get
                Return NonInheritedTools
            End Get
        End Property

        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                If Manager IsNot Nothing Then Manager.Changed()
            End Set
        End Property

        Public Property DockedRow() As Integer
            Get
                Return m_Row
            End Get
            Set(ByVal value As Integer)
                m_Row = value
                If Manager IsNot Nothing Then Manager.Changed()
            End Set
        End Property

        Public Property DockedColumn() As Integer
            Get
                Return m_Column
            End Get
            Set(ByVal value As Integer)
                m_Column = value
                If Manager IsNot Nothing Then Manager.Changed()
            End Set
        End Property
    End Class

    ''' <summary>Where the manager shows its toolbars: the top area holds one strip per toolbar row.</summary>
    Public Class UltraToolbarsDockArea
        Inherits Panel

        Private m_Position As DockedPosition
        Private m_Manager As UltraToolbarsManager
        Private Shared ReadOnly DockOf() As DockStyle = {DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right}

        Public Property DockedPosition() As DockedPosition
            Get
                Return m_Position
            End Get
            Set(ByVal value As DockedPosition)
                m_Position = value
                Dock = DockOf(value)
            End Set
        End Property

        Public Property ToolbarsManager() As UltraToolbarsManager
            Get
                Return m_Manager
            End Get
            Set(ByVal value As UltraToolbarsManager)
                If m_Manager IsNot Nothing Then m_Manager.Areas.Remove(Me)
                m_Manager = value
                If value IsNot Nothing Then
                    value.Areas.Add(Me)
                    value.Changed()
                End If
            End Set
        End Property

        ''' <summary>The menu bar spans the area's width.</summary>
        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            If m_Manager IsNot Nothing Then m_Manager.Changed()
        End Sub
    End Class

    ''' <summary>
    ''' Holds the tools (Tools: one per key, their shared properties), the toolbars and option
    ''' sets, and raises ToolClick and BeforeToolDropdown for every toolbar, menu and context menu.
    ''' </summary>
    Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize

        Private m_Initializing As Boolean
        Friend ReadOnly Areas As New List(Of UltraToolbarsDockArea)
        ''' <summary>Every strip that shows tools; each item's Tag is its tool.</summary>
        Private ReadOnly m_Strips As New List(Of ToolStrip)

        Public Event ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs)
        Public Event BeforeToolDropdown(ByVal sender As Object, ByVal e As BeforeToolDropdownEventArgs)
        Public Event BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As BeforeToolbarListDropdownEventArgs)

        Public ReadOnly Property Tools As KeyedItems(Of ToolBase)
        Public ReadOnly Property Toolbars As KeyedItems(Of UltraToolbar)
        Public ReadOnly Property OptionSets As New KeyedItems(Of OptionSet)(Function(o) o.Key, Nothing)
        Public Property AlwaysShowMenusExpanded As DefaultableBoolean
        Public Property DesignerFlags As Integer
        Public Property DockWithinContainer As Control
        Public Property DockWithinContainerBaseType As Type
        Public Property ImageListSmall As ImageList
        Public Property ShowFullMenusDelay As Integer
        ''' <summary>
        ''' Style is stored and never read, so every strip draws with the standard ToolStrip
        ''' renderer; in Infragistics the toolbar style changes how toolbars and menus look.
        ''' </summary>
        Public Property Style As ToolbarStyle

        Public Sub New(Optional ByVal container As IContainer = Nothing)
            Tools = New KeyedItems(Of ToolBase)(Function(t) t.Key, AddressOf OnToolAdded)
            Toolbars = New KeyedItems(Of UltraToolbar)(Function(t) t.Key, AddressOf OnToolbarAdded)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Private Sub OnToolAdded(ByVal t As ToolBase)
            If t IsNot Nothing Then t.Parent = Me
            Changed()
        End Sub

        Private Sub OnToolbarAdded(ByVal t As UltraToolbar)
            If t IsNot Nothing Then t.Manager = Me
            Changed()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = False
            Changed()
        End Sub

        ''' <summary>Shows the popup menu tool of this key as a context menu when the control is right-clicked.</summary>
        Public Sub SetContextMenuUltra(ByVal control As Control, ByVal popupKey As String)
            control.ContextMenuStrip = NewContextMenu(popupKey)
        End Sub

        Private Function NewContextMenu(ByVal popupKey As String) As ContextMenuStrip
            Dim menu As New ContextMenuStrip
            m_Strips.Add(menu)
            AddHandler menu.Opening,
                Sub(s, e)
                    Dim popup As PopupMenuTool = TryCast(Tools.Find(popupKey), PopupMenuTool)
                    If popup Is Nothing Then e.Cancel = True : Return
                    RaiseEvent BeforeToolDropdown(Me, New BeforeToolDropdownEventArgs(popup))
                    menu.Items.Clear()
                    AddTools(menu.Items, popup.Tools, True)
                    e.Cancel = menu.Items.Count = 0
                End Sub
            Return menu
        End Function

        Friend Sub OnToolClick(ByVal tool As ToolBase)
            If Not m_Initializing Then RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
        End Sub

        ''' <summary>
        ''' Places the toolbars in the top dock area, row by row and side by side; each toolbar's
        ''' strip is made once, after initialization, and then only shown, hidden or moved.
        ''' </summary>
        Friend Sub Changed()
            If m_Initializing Then Return
            For Each area As UltraToolbarsDockArea In Areas
                ' Toolbars are laid out only in a dock area at the top; an area on any other side
                ' is collapsed to zero size and shows no toolbar, whereas Infragistics docks
                ' toolbars on all four sides.
                If area.DockedPosition <> DockedPosition.Top Then
                    area.Size = If(area.Dock = DockStyle.Bottom, New Size(area.Width, 0), New Size(0, area.Height))
                    Continue For
                End If
                Dim shown As New List(Of UltraToolbar)
                For Each tb As UltraToolbar In Toolbars
                    ' A toolbar's strip is built once, from the tools it holds when it is first
                    ' laid out, and nothing rebuilds it later, so tools added to a toolbar after
                    ' that never appear, unlike Infragistics, where they show.
                    If tb.Strip Is Nothing Then tb.Strip = NewStrip(tb)
                    If tb.Strip.Parent IsNot area Then area.Controls.Add(tb.Strip)
                    tb.Strip.Visible = tb.Visible
                    If tb.Visible Then shown.Add(tb)
                Next
                shown.Sort(Function(a, b) If(a.DockedRow <> b.DockedRow, a.DockedRow.CompareTo(b.DockedRow), a.DockedColumn.CompareTo(b.DockedColumn)))
                Dim x, y, h As Integer
                For i As Integer = 0 To shown.Count - 1
                    If i > 0 AndAlso shown(i).DockedRow <> shown(i - 1).DockedRow Then
                        y += h : x = 0 : h = 0
                    End If
                    Dim strip As ToolStrip = shown(i).Strip
                    strip.Location = New Point(x, y)
                    If TypeOf strip Is MenuStrip Then strip.Width = Math.Max(strip.PreferredSize.Width, area.ClientSize.Width)
                    x += strip.Width
                    h = Math.Max(h, strip.Height)
                Next
                area.Height = y + h
            Next
        End Sub

        Private Function NewStrip(ByVal tb As UltraToolbar) As ToolStrip
            ' The grip is hidden and a strip's place comes only from DockedRow and DockedColumn,
            ' so the user cannot drag toolbars to new places as in Infragistics.
            Dim strip As ToolStrip = If(tb.IsMainMenuBar, New MenuStrip, New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden})
            strip.Dock = DockStyle.None
            strip.AutoSize = Not tb.IsMainMenuBar
            AddTools(strip.Items, tb.Tools, tb.IsMainMenuBar)
            AddHandler strip.MouseUp, AddressOf OnStripMouseUp
            If tb.IsMainMenuBar AndAlso TypeOf DockWithinContainer Is Form Then CType(DockWithinContainer, Form).MainMenuStrip = CType(strip, MenuStrip)
            m_Strips.Add(strip)
            Return strip
        End Function

        Private Sub AddTools(ByVal items As ToolStripItemCollection, ByVal tools As IEnumerable(Of ToolBase), ByVal inMenu As Boolean)
            For Each t As ToolBase In tools
                If t.InstanceProps.IsFirstInGroup AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator With {.Tag = t})
                items.Add(MakeItem(t, inMenu))
            Next
        End Sub

        Private Function MakeItem(ByVal t As ToolBase, ByVal inMenu As Boolean) As ToolStripItem
            Dim item As ToolStripItem
            Dim popup As PopupMenuTool = TryCast(t, PopupMenuTool)
            If popup IsNot Nothing Then
                Dim drop As ToolStripDropDownItem = If(inMenu, New ToolStripMenuItem, CType(New ToolStripDropDownButton, ToolStripDropDownItem))
                AddTools(drop.DropDownItems, popup.Shown(), True)
                AddHandler drop.DropDownOpening, Sub(s, e) RaiseEvent BeforeToolDropdown(Me, New BeforeToolDropdownEventArgs(popup))
                item = drop
            Else
                item = If(inMenu, New ToolStripMenuItem, CType(New ToolStripButton, ToolStripItem))
                AddHandler item.Click, Sub(s, e) OnUserClick(t)
            End If
            item.Tag = t
            Apply(item, t)
            Return item
        End Function

        Private Sub OnUserClick(ByVal t As ToolBase)
            Dim sb As StateButtonTool = TryCast(t, StateButtonTool)
            If sb IsNot Nothing Then
                Dim setKey As String = StateButtonTool.SetKeyOf(sb)
                Dim os As OptionSet = OptionSets.Find(setKey)
                Dim allUp As Boolean = setKey = "" OrElse os Is Nothing OrElse os.AllowAllUp
                If Not sb.Checked OrElse allUp Then sb.SetChecked(Not sb.Checked, False)
            End If
            OnToolClick(t)
        End Sub

        ''' <summary>Shows the shared properties of the tools of this key on every item that shows one.</summary>
        Friend Sub Sync(ByVal key As String)
            For Each s As ToolStrip In m_Strips
                SyncItems(s.Items, key)
            Next
        End Sub

        Private Sub SyncItems(ByVal items As ToolStripItemCollection, ByVal key As String)
            For Each item As ToolStripItem In items
                Dim t As ToolBase = TryCast(item.Tag, ToolBase)
                If t IsNot Nothing AndAlso String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Apply(item, t)
                If TypeOf item Is ToolStripDropDownItem Then SyncItems(CType(item, ToolStripDropDownItem).DropDownItems, key)
            Next
        End Sub

        Private Sub Apply(ByVal item As ToolStripItem, ByVal t As ToolBase)
            Dim p As SharedProps = t.SharedProps
            item.Available = p.Visible
            If TypeOf item Is ToolStripSeparator Then Return
            Dim caption As String = If(String.IsNullOrEmpty(t.InstanceProps.Caption), p.Caption, t.InstanceProps.Caption)
            item.Text = caption
            item.Enabled = p.Enabled
            item.Image = Draw.ImageOf(p.AppearancesSmall.Appearance, ImageListSmall)
            Dim checkedState As Boolean = TypeOf t Is StateButtonTool AndAlso p.Checked
            Dim mi As ToolStripMenuItem = TryCast(item, ToolStripMenuItem)
            If mi IsNot Nothing Then
                mi.Checked = checkedState
                If p.Shortcut <> Shortcut.None Then
                    Try
                        mi.ShortcutKeys = CType(p.Shortcut, Keys)
                    Catch ex As InvalidEnumArgumentException
                    End Try
                End If
            Else
                item.DisplayStyle = If(p.DisplayStyle = ToolDisplayStyle.ImageAndText OrElse item.Image Is Nothing,
                    If(item.Image Is Nothing, ToolStripItemDisplayStyle.Text, ToolStripItemDisplayStyle.ImageAndText), ToolStripItemDisplayStyle.Image)
                item.ToolTipText = If(p.ToolTipText, If(caption, "").Replace("&", ""))
                If TypeOf item Is ToolStripButton Then CType(item, ToolStripButton).Checked = checkedState
            End If
        End Sub

        ''' <summary>Right-click on a toolbar: the list of toolbars, to show or hide them.</summary>
        Private Sub OnStripMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            If e.Button <> MouseButtons.Right Then Return
            Dim args As New BeforeToolbarListDropdownEventArgs
            RaiseEvent BeforeToolbarListDropdown(Me, args)
            If args.Cancel Then Return
            Dim menu As New ContextMenuStrip
            For Each tb As UltraToolbar In Toolbars
                Dim bar As UltraToolbar = tb
                If bar.ShowInToolbarList Then menu.Items.Add(New ToolStripMenuItem(bar.Text, Nothing, Sub(s, a) bar.Visible = Not bar.Visible) With {.Checked = bar.Visible})
            Next
            menu.Show(CType(sender, Control), e.Location)
        End Sub
    End Class

End Namespace
