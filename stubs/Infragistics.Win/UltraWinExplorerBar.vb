' Stand-in for a third-party Windows Forms control library (Infragistics.Win.UltraWinExplorerBar):
' an explorer bar drawn on a scrollable control, with groups of clickable, checkable and renamable
' items, groups that show a control, and a navigation-pane style. A small working replacement with
' only the members part 004 calls; not the vendor's library.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace UltraWinExplorerBar

    ''' <summary>ExplorerBar: groups one under another. OutlookNavigationPane: the selected group's
    ''' control above a button per group.</summary>
    Public Enum UltraExplorerBarStyle
        ExplorerBar
        Listbar
        Toolbox
        OutlookNavigationPane
    End Enum

    Public Enum UltraExplorerBarViewStyle
        [Default]
        Standard
        XP
        Office2000
        Office2003
    End Enum

    Public Enum GroupStyle
        [Default]
        Standard
        ControlContainer
    End Enum

    Public Enum ItemStyle
        [Default]
        Button
        Label
        Separator
        StateButton
    End Enum

    Public Enum SeparatorStyle
        [Default]
        Standard
        Dotted
    End Enum

    Public Enum ItemSortType
        [Default]
        None
        Ascending
        Descending
    End Enum

    Public Enum ItemDragStyle
        [Default]
        None
    End Enum

    Public Class ItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As UltraExplorerBarItem

        Public Sub New(ByVal item As UltraExplorerBarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class CancelableItemEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property Item As UltraExplorerBarItem

        Public Sub New(ByVal item As UltraExplorerBarItem)
            Me.Item = item
        End Sub
    End Class

    ''' <summary>EditedText is the text the edit leaves on the item; a handler may replace it.</summary>
    Public Class CancelableItemExitingEditModeEventArgs
        Inherits CancelableItemEventArgs
        Public Property EditedText As String

        Public Sub New(ByVal item As UltraExplorerBarItem, ByVal editedText As String)
            MyBase.New(item)
            Me.EditedText = editedText
        End Sub
    End Class

    Public Class GroupEventArgs
        Inherits EventArgs
        Public ReadOnly Property Group As UltraExplorerBarGroup

        Public Sub New(ByVal group As UltraExplorerBarGroup)
            Me.Group = group
        End Sub
    End Class

    ''' <summary>Item settings of the bar, a group or an item; Default values take the next level's.</summary>
    Public Class UltraExplorerBarItemSettings
        Private ReadOnly m_Touch As Action
        Private m_Style As ItemStyle
        Private m_Enabled As DefaultableBoolean

        Friend Sub New(ByVal touch As Action)
            m_Touch = touch
            AddHandler AppearancesSmall.Changed, Sub(s, e) m_Touch()
        End Sub

        Public Property Style() As ItemStyle
            Get
                Return m_Style
            End Get
            Set(ByVal value As ItemStyle)
                m_Style = value
                m_Touch()
            End Set
        End Property

        Public Property Enabled() As DefaultableBoolean
            Get
                Return m_Enabled
            End Get
            Set(ByVal value As DefaultableBoolean)
                m_Enabled = value
                m_Touch()
            End Set
        End Property

        Public Property SeparatorStyle As SeparatorStyle
        Public Property UseDefaultImage As DefaultableBoolean
        Public Property AllowEdit As DefaultableBoolean
        Public Property ReserveImageSpace As DefaultableBoolean
        Public Property MaxLines As Integer
        Public Property AllowDragCopy As ItemDragStyle
        Public Property AllowDragMove As ItemDragStyle
        Public ReadOnly Property AppearancesSmall As New AppearancesSmall
    End Class

    Public Class UltraExplorerBarGroupSettings
        Public Property Style As GroupStyle
        Public Property AllowDrag As DefaultableBoolean
        Public Property AllowEdit As DefaultableBoolean
        Public Property AllowItemDrop As DefaultableBoolean
        Public Property AllowItemUncheck As DefaultableBoolean
        Public Property NavigationAllowHide As DefaultableBoolean
        Public Property HotTracking As DefaultableBoolean
        Public Property HeaderButtonStyle As UIElementButtonStyle
        Public Property ItemSort As ItemSortType
        Public ReadOnly Property ItemAreaInnerMargins As New Margins
        Public ReadOnly Property ItemAreaOuterMargins As New Margins
        Public ReadOnly Property AppearancesSmall As New AppearancesSmall
    End Class

    Public Class UltraExplorerBarItem
        Private m_Key, m_Text As String
        Private m_Visible As Boolean = True
        Private m_Checked As Boolean
        Friend Group As UltraExplorerBarGroup

        Public Sub New()
            Settings = New UltraExplorerBarItemSettings(AddressOf Touch)
        End Sub

        Public ReadOnly Property Settings As UltraExplorerBarItemSettings
        Public Property Tag As Object

        Public Property Key() As String
            Get
                Return m_Key
            End Get
            Set(ByVal value As String)
                m_Key = value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return m_Text
            End Get
            Set(ByVal value As String)
                m_Text = value
                Touch()
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                Touch()
            End Set
        End Property

        ''' <summary>Raises ItemCheckStateChanged when it changes; in a state-button group the
        ''' previously checked item is released first.</summary>
        Public Property Checked() As Boolean
            Get
                Return m_Checked
            End Get
            Set(ByVal value As Boolean)
                If m_Checked = value Then Return
                m_Checked = value
                If value AndAlso Group IsNot Nothing AndAlso Group.StyleOf(Me) = ItemStyle.StateButton Then
                    For Each other As UltraExplorerBarItem In Group.Items
                        If other IsNot Me AndAlso other.Checked Then other.Checked = False
                    Next
                End If
                Touch()
                If Bar IsNot Nothing Then Bar.OnItemCheckStateChanged(Me)
            End Set
        End Property

        ''' <summary>Puts the item into edit mode, to change its text.</summary>
        Public Sub Rename()
            If Bar IsNot Nothing Then Bar.BeginEdit(Me)
        End Sub

        Private ReadOnly Property Bar() As UltraExplorerBar
            Get
                Return If(Group Is Nothing, Nothing, Group.Bar)
            End Get
        End Property

        Private Sub Touch()
            If Bar IsNot Nothing Then Bar.Relayout()
        End Sub
    End Class

    Public Class UltraExplorerBarItemsCollection
        Inherits KeyedItems(Of UltraExplorerBarItem)

        Friend Sub New(ByVal changed As Action(Of UltraExplorerBarItem))
            MyBase.New(Function(i) i.Key, changed)
        End Sub

        Public Overloads Function Add(ByVal key As String, ByVal text As String) As UltraExplorerBarItem
            Dim item As New UltraExplorerBarItem With {.Key = key, .Text = text}
            Add(item)
            Return item
        End Function
    End Class

    Public Class UltraExplorerBarGroup
        Private m_Text As String
        Private m_Expanded As Boolean = True
        Private m_Enabled As Boolean = True
        Private m_Container As UltraExplorerBarContainerControl
        Friend Bar As UltraExplorerBar

        Public Sub New()
            Items = New UltraExplorerBarItemsCollection(AddressOf OnItemsChanged)
            ItemSettings = New UltraExplorerBarItemSettings(AddressOf Touch)
        End Sub

        Public Property Key As String
        Public ReadOnly Property Items As UltraExplorerBarItemsCollection
        Public ReadOnly Property ItemSettings As UltraExplorerBarItemSettings
        Public ReadOnly Property Settings As New UltraExplorerBarGroupSettings

        Public Property Text() As String
            Get
                Return m_Text
            End Get
            Set(ByVal value As String)
                m_Text = value
                Touch()
            End Set
        End Property

        Public Property Expanded() As Boolean
            Get
                Return m_Expanded
            End Get
            Set(ByVal value As Boolean)
                m_Expanded = value
                Touch()
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return m_Enabled
            End Get
            Set(ByVal value As Boolean)
                m_Enabled = value
                Touch()
            End Set
        End Property

        ''' <summary>The control a ControlContainer group shows.</summary>
        Public Property Container() As UltraExplorerBarContainerControl
            Get
                Return m_Container
            End Get
            Set(ByVal value As UltraExplorerBarContainerControl)
                m_Container = value
                Touch()
            End Set
        End Property

        Public Property Active() As Boolean
            Get
                Return Bar IsNot Nothing AndAlso Bar.ActiveGroup Is Me
            End Get
            Set(ByVal value As Boolean)
                If Bar IsNot Nothing Then Bar.SetActive(If(value, Me, Nothing))
            End Set
        End Property

        Public Property Selected() As Boolean
            Get
                Return Bar IsNot Nothing AndAlso Bar.SelectedGroup Is Me
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Bar IsNot Nothing Then Bar.SelectedGroup = Me
            End Set
        End Property

        Public ReadOnly Property CheckedItem() As UltraExplorerBarItem
            Get
                For Each item As UltraExplorerBarItem In Items
                    If item.Checked Then Return item
                Next
                Return Nothing
            End Get
        End Property

        Friend Function StyleOf(ByVal item As UltraExplorerBarItem) As ItemStyle
            If item.Settings.Style <> ItemStyle.Default Then Return item.Settings.Style
            If ItemSettings.Style <> ItemStyle.Default Then Return ItemSettings.Style
            If Bar IsNot Nothing AndAlso Bar.ItemSettings.Style <> ItemStyle.Default Then Return Bar.ItemSettings.Style
            Return ItemStyle.Button
        End Function

        Private Sub OnItemsChanged(ByVal item As UltraExplorerBarItem)
            If item IsNot Nothing Then item.Group = Me
            Touch()
        End Sub

        Private Sub Touch()
            If Bar IsNot Nothing Then Bar.Relayout()
        End Sub
    End Class

    Public Class UltraExplorerBarContainerControl
        Inherits Panel
    End Class

    ''' <summary>
    ''' Draws its groups and items itself and places the containers of ControlContainer groups.
    ''' Clicks raise GroupClick (and expand or collapse the group), ItemClick, and for state-button
    ''' items ItemCheckStateChanged; Rename edits an item's text in place.
    ''' </summary>
    Public Class UltraExplorerBar
        Inherits ScrollableControl
        Implements ISupportInitialize

        Private Const HeaderHeight As Integer = 24
        Private Const ButtonHeight As Integer = 28

        ''' <summary>A drawn row: a group header (Item Nothing) or an item, in client coordinates.</summary>
        Private Structure Row
            Public Bounds As Rectangle
            Public Group As UltraExplorerBarGroup
            Public Item As UltraExplorerBarItem
        End Structure

        Private m_Rows As New List(Of Row)
        Private m_Initializing As Boolean
        Private m_Selected, m_Active As UltraExplorerBarGroup
        Private m_Editor As TextBox
        Private m_EditItem As UltraExplorerBarItem

        Public Event ItemClick(ByVal sender As Object, ByVal e As ItemEventArgs)
        Public Event ItemCheckStateChanged(ByVal sender As Object, ByVal e As ItemEventArgs)
        Public Event ItemEnteringEditMode(ByVal sender As Object, ByVal e As CancelableItemEventArgs)
        Public Event ItemExitingEditMode(ByVal sender As Object, ByVal e As CancelableItemExitingEditModeEventArgs)
        Public Event ItemExitedEditMode(ByVal sender As Object, ByVal e As ItemEventArgs)
        Public Event GroupClick(ByVal sender As Object, ByVal e As GroupEventArgs)
        Public Event GroupExpanded(ByVal sender As Object, ByVal e As GroupEventArgs)
        Public Event GroupCollapsed(ByVal sender As Object, ByVal e As GroupEventArgs)

        Public ReadOnly Property Groups As KeyedItems(Of UltraExplorerBarGroup)
        Public ReadOnly Property ItemSettings As UltraExplorerBarItemSettings
        Public ReadOnly Property GroupSettings As New UltraExplorerBarGroupSettings
        Public ReadOnly Property Margins As New Margins
        Public Property GroupSpacing As Integer = 8
        Public Property ImageListLarge As ImageList
        Public Property ImageListSmall As ImageList
        Public Property NavigationAllowGroupReorder As Boolean
        Public Property ShowDefaultContextMenu As Boolean
        Public Property UseLargeGroupHeaderImages As DefaultableBoolean
        Public Property ViewStyle As UltraExplorerBarViewStyle
        Public Property Style As UltraExplorerBarStyle

        Public Sub New()
            Groups = New KeyedItems(Of UltraExplorerBarGroup)(Function(g) g.Key, AddressOf OnGroupsChanged)
            ItemSettings = New UltraExplorerBarItemSettings(AddressOf Relayout)
            AutoScroll = True
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = SystemColors.Window
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = False
            Relayout()
        End Sub

        ''' <summary>The group whose control a navigation pane shows; the first one until another is chosen.</summary>
        Public Property SelectedGroup() As UltraExplorerBarGroup
            Get
                If m_Selected Is Nothing AndAlso Groups.Count > 0 Then Return Groups(0)
                Return m_Selected
            End Get
            Set(ByVal value As UltraExplorerBarGroup)
                m_Selected = value
                m_Active = value
                Relayout()
            End Set
        End Property

        Public ReadOnly Property ActiveGroup() As UltraExplorerBarGroup
            Get
                Return m_Active
            End Get
        End Property

        Friend Sub SetActive(ByVal group As UltraExplorerBarGroup)
            m_Active = group
            Invalidate()
        End Sub

        Private Sub OnGroupsChanged(ByVal group As UltraExplorerBarGroup)
            If group IsNot Nothing Then group.Bar = Me
            Relayout()
        End Sub

        Friend Sub OnItemCheckStateChanged(ByVal item As UltraExplorerBarItem)
            If Not m_Initializing Then RaiseEvent ItemCheckStateChanged(Me, New ItemEventArgs(item))
        End Sub

        Private Function NavigationPane() As Boolean
            Return Style = UltraExplorerBarStyle.OutlookNavigationPane
        End Function

        ''' <summary>Computes the rows and places the group containers.</summary>
        Friend Sub Relayout()
            If m_Initializing Then Return
            m_Rows.Clear()
            Dim w As Integer = ClientSize.Width
            If NavigationPane() Then
                Dim top As Integer = ClientSize.Height - Groups.Count * ButtonHeight
                For i As Integer = 0 To Groups.Count - 1
                    Dim g As UltraExplorerBarGroup = Groups(i)
                    m_Rows.Add(New Row With {.Group = g, .Bounds = New Rectangle(0, top + i * ButtonHeight, w, ButtonHeight)})
                    Place(g.Container, g Is SelectedGroup, New Rectangle(0, HeaderHeight, w, top - HeaderHeight))
                Next
            Else
                Dim x As Integer = Margins.Left
                Dim y As Integer = Margins.Top + AutoScrollPosition.Y
                w = Math.Max(20, w - Margins.Left - Margins.Right)
                For Each g As UltraExplorerBarGroup In Groups
                    m_Rows.Add(New Row With {.Group = g, .Bounds = New Rectangle(x, y, w, HeaderHeight)})
                    y += HeaderHeight
                    Dim c As UltraExplorerBarContainerControl = g.Container
                    If g.Settings.Style = GroupStyle.ControlContainer AndAlso c IsNot Nothing Then
                        Place(c, g.Expanded, New Rectangle(x, y, w, c.Height))
                        If g.Expanded Then y += c.Height
                    ElseIf g.Expanded Then
                        y += 4
                        For Each item As UltraExplorerBarItem In g.Items
                            If Not item.Visible Then Continue For
                            Dim h As Integer = ItemHeight(g, item, w)
                            m_Rows.Add(New Row With {.Group = g, .Item = item, .Bounds = New Rectangle(x, y, w, h)})
                            y += h
                        Next
                        y += 4
                    End If
                    y += GroupSpacing
                Next
                Dim size As New Size(0, y - AutoScrollPosition.Y + Margins.Bottom)
                If AutoScrollMinSize <> size Then AutoScrollMinSize = size
            End If
            Invalidate()
        End Sub

        Private Sub Place(ByVal c As Control, ByVal shown As Boolean, ByVal bounds As Rectangle)
            If c Is Nothing Then Return
            If c.Parent IsNot Me Then Controls.Add(c)
            If shown Then c.Bounds = bounds
            c.Visible = shown
        End Sub

        Private Function ItemHeight(ByVal g As UltraExplorerBarGroup, ByVal item As UltraExplorerBarItem, ByVal w As Integer) As Integer
            If g.StyleOf(item) = ItemStyle.Separator Then Return 7
            Dim maxLines As Integer = Math.Max(1, g.ItemSettings.MaxLines)
            Dim text As Size = TextRenderer.MeasureText(If(item.Text, ""), Font, New Size(w - 28, 0), TextFormatFlags.WordBreak)
            Dim lines As Integer = Math.Max(1, Math.Min(maxLines, CInt(Math.Ceiling(text.Height / CDbl(Font.Height)))))
            Return Math.Max(20, lines * Font.Height + 6)
        End Function

        Private Function ItemEnabled(ByVal item As UltraExplorerBarItem) As Boolean
            Return item.Settings.Enabled <> DefaultableBoolean.False AndAlso item.Group.Enabled
        End Function

        Private Function ItemImage(ByVal item As UltraExplorerBarItem) As Image
            Dim a As AppearancesSmall = item.Settings.AppearancesSmall
            Dim img As Image = Nothing
            If item.Checked Then img = Draw.ImageOf(a.CheckedAppearance, ImageListSmall)
            Return If(img, Draw.ImageOf(a.Appearance, ImageListSmall))
        End Function

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Relayout()
        End Sub

        Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Relayout()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim gr As Graphics = e.Graphics
            If NavigationPane() AndAlso SelectedGroup IsNot Nothing Then
                Dim title As New Rectangle(0, 0, ClientSize.Width, HeaderHeight)
                PaintHeader(gr, title, SelectedGroup, False)
            End If
            For Each r As Row In m_Rows
                If r.Item Is Nothing Then
                    PaintHeader(gr, r.Bounds, r.Group, True)
                Else
                    PaintItem(gr, r)
                End If
            Next
        End Sub

        Private Sub PaintHeader(ByVal gr As Graphics, ByVal b As Rectangle, ByVal g As UltraExplorerBarGroup, ByVal button As Boolean)
            Dim light As Color = If(button AndAlso g.Selected AndAlso NavigationPane(), Color.FromArgb(255, 213, 140), Color.FromArgb(227, 239, 255))
            Using brush As New Drawing2D.LinearGradientBrush(b, light, Color.FromArgb(135, 173, 228), Drawing2D.LinearGradientMode.Vertical)
                gr.FillRectangle(brush, b)
            End Using
            gr.DrawRectangle(SystemPens.ControlDark, b.X, b.Y, b.Width - 1, b.Height - 1)
            Dim x As Integer = b.X + 6
            Dim img As Image = Draw.ImageOf(g.Settings.AppearancesSmall.HeaderAppearance, ImageListSmall)
            If img IsNot Nothing Then
                gr.DrawImage(img, x, b.Y + (b.Height - 16) \ 2, 16, 16)
                x += 22
            End If
            Using bold As New Font(Font, FontStyle.Bold)
                Dim text As String = If(g.Text, "")
                If button AndAlso Not NavigationPane() AndAlso g.Settings.Style <> GroupStyle.ControlContainer Then text = If(g.Expanded, "− ", "+ ") & text
                TextRenderer.DrawText(gr, text, bold, New Rectangle(x, b.Y, b.Right - x, b.Height),
                    If(g.Enabled, SystemColors.ControlText, SystemColors.GrayText), TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End Using
        End Sub

        Private Sub PaintItem(ByVal gr As Graphics, ByVal r As Row)
            Dim item As UltraExplorerBarItem = r.Item
            Dim b As Rectangle = r.Bounds
            Dim style As ItemStyle = r.Group.StyleOf(item)
            If style = ItemStyle.Separator Then
                Using p As New Pen(SystemColors.ControlDark)
                    If item.Settings.SeparatorStyle = SeparatorStyle.Dotted Then p.DashStyle = Drawing2D.DashStyle.Dot
                    gr.DrawLine(p, b.X + 4, b.Y + 3, b.Right - 4, b.Y + 3)
                End Using
                Return
            End If
            If item.Checked AndAlso style = ItemStyle.StateButton Then
                gr.FillRectangle(Brushes.LightSteelBlue, b)
            End If
            Dim x As Integer = b.X + 4
            Dim img As Image = ItemImage(item)
            If img IsNot Nothing Then gr.DrawImage(img, x, b.Y + 2, 16, 16)
            Dim reserve As Boolean = img IsNot Nothing OrElse (item.Settings.ReserveImageSpace <> DefaultableBoolean.False AndAlso
                r.Group.ItemSettings.ReserveImageSpace <> DefaultableBoolean.False)
            If reserve Then x += 20
            Dim fore As Color = If(Not ItemEnabled(item), SystemColors.GrayText, If(style = ItemStyle.Label, SystemColors.ControlText, SystemColors.HotTrack))
            Dim font As Font = Me.Font
            If item.Settings.AppearancesSmall.Appearance.FontData.Bold = DefaultableBoolean.True Then font = New Font(font, FontStyle.Bold)
            TextRenderer.DrawText(gr, item.Text, font, New Rectangle(x, b.Y + 3, b.Right - x, b.Height - 3), fore,
                TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis)
            If font IsNot Me.Font Then font.Dispose()
        End Sub

        Private Function HitTest(ByVal pt As Point) As Row?
            For Each r As Row In m_Rows
                If r.Bounds.Contains(pt) Then Return r
            Next
            Return Nothing
        End Function

        Private Function Clickable(ByVal r As Row) As Boolean
            If r.Item Is Nothing Then Return r.Group.Enabled
            Dim style As ItemStyle = r.Group.StyleOf(r.Item)
            Return ItemEnabled(r.Item) AndAlso (style = ItemStyle.Button OrElse style = ItemStyle.StateButton)
        End Function

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hit As Row? = HitTest(e.Location)
            Cursor = If(hit.HasValue AndAlso Clickable(hit.Value), Cursors.Hand, Cursors.Default)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim hit As Row? = HitTest(e.Location)
            If e.Button <> MouseButtons.Left OrElse Not hit.HasValue OrElse Not Clickable(hit.Value) Then Return
            Dim g As UltraExplorerBarGroup = hit.Value.Group
            Dim item As UltraExplorerBarItem = hit.Value.Item
            If item Is Nothing Then
                If NavigationPane() Then
                    SelectedGroup = g
                Else
                    SetActive(g)
                    g.Expanded = Not g.Expanded
                    If g.Expanded Then
                        RaiseEvent GroupExpanded(Me, New GroupEventArgs(g))
                    Else
                        RaiseEvent GroupCollapsed(Me, New GroupEventArgs(g))
                    End If
                End If
                RaiseEvent GroupClick(Me, New GroupEventArgs(g))
                Return
            End If
            SetActive(g)
            If g.StyleOf(item) = ItemStyle.StateButton AndAlso
                (Not item.Checked OrElse g.Settings.AllowItemUncheck <> DefaultableBoolean.False) Then item.Checked = Not item.Checked
            RaiseEvent ItemClick(Me, New ItemEventArgs(item))
        End Sub

        ''' <summary>Shows a text box over the item; Enter or leaving it ends the edit, Escape keeps the text.</summary>
        Friend Sub BeginEdit(ByVal item As UltraExplorerBarItem)
            EndEdit(False)
            Dim entering As New CancelableItemEventArgs(item)
            RaiseEvent ItemEnteringEditMode(Me, entering)
            If entering.Cancel Then Return
            Relayout()
            Dim r As Row = m_Rows.Find(Function(x) x.Item Is item)
            If r.Item Is Nothing Then Return
            If m_Editor Is Nothing Then
                m_Editor = New TextBox With {.Visible = False}
                Controls.Add(m_Editor)
                AddHandler m_Editor.KeyDown,
                    Sub(s, e)
                        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Escape Then EndEdit(e.KeyCode = Keys.Enter) : e.SuppressKeyPress = True
                    End Sub
                AddHandler m_Editor.LostFocus, Sub(s, e) EndEdit(True)
            End If
            m_EditItem = item
            m_Editor.Bounds = New Rectangle(r.Bounds.X + 22, r.Bounds.Y, r.Bounds.Width - 22, r.Bounds.Height)
            m_Editor.Text = item.Text
            m_Editor.Visible = True
            m_Editor.Focus()
            m_Editor.SelectAll()
        End Sub

        Private Sub EndEdit(ByVal commit As Boolean)
            Dim item As UltraExplorerBarItem = m_EditItem
            If item Is Nothing Then Return
            m_EditItem = Nothing
            m_Editor.Visible = False
            Dim exiting As New CancelableItemExitingEditModeEventArgs(item, If(commit, m_Editor.Text, item.Text))
            RaiseEvent ItemExitingEditMode(Me, exiting)
            If exiting.Cancel Then Return
            item.Text = exiting.EditedText
            RaiseEvent ItemExitedEditMode(Me, New ItemEventArgs(item))
        End Sub
    End Class

End Namespace
