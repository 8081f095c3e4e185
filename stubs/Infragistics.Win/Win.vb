' Stand-in for a third-party Windows Forms control library (toolbars and menus, explorer bar,
' status bar, label, button, check editor, progress bar), of which part 004 uses the namespaces
' Infragistics.Win.*. A small working replacement built on Windows Forms controls, with only the
' members that part 004 calls. Not the vendor's library. This file: the shared types.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Forms

Public Enum DefaultableBoolean
    [Default]
    [True]
    [False]
End Enum

Public Enum GradientStyle
    [Default]
    None
    Vertical
    Horizontal
End Enum

Public Enum VAlign
    [Default]
    Top
    Middle
    Bottom
End Enum

Public Enum UIElementButtonStyle
    [Default]
    Button
End Enum

Public Enum UIElementBorderStyle
    [Default]
    None
    Solid
End Enum

''' <summary>Colours, image and font of an element. Image is an Image or an index into the owner's ImageList.</summary>
Public Class Appearance
    Private m_Image As Object
    Private m_BackColor As Color
    Private m_BackColor2 As Color
    Private m_BorderColor As Color
    Private m_ForeColor As Color

    ''' <summary>Raised when a property that changes the drawing is set.</summary>
    Friend Event Changed As EventHandler

    Public Property Image() As Object
        Get
            Return m_Image
        End Get
        Set(ByVal value As Object)
            m_Image = value
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property BackColor() As Color
        Get
            Return m_BackColor
        End Get
        Set(ByVal value As Color)
            m_BackColor = value
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property BackColor2() As Color
        Get
            Return m_BackColor2
        End Get
        Set(ByVal value As Color)
            m_BackColor2 = value
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal value As Color)
            m_BorderColor = value
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property ForeColor() As Color
        Get
            Return m_ForeColor
        End Get
        Set(ByVal value As Color)
            m_ForeColor = value
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property BackGradientStyle As GradientStyle
    Public Property ImageVAlign As VAlign
    Public Property TextVAlign As VAlign
    Public ReadOnly Property FontData As New FontData

End Class

''' <summary>Drawing helpers for appearances.</summary>
Friend Module Draw
    ''' <summary>The image an Appearance.Image value stands for: an Image, an Icon, or an index into list.</summary>
    Friend Function ImageOf(ByVal app As Appearance, ByVal list As ImageList) As Image
        If app Is Nothing OrElse app.Image Is Nothing Then Return Nothing
        Dim value As Object = app.Image
        If TypeOf value Is Image Then Return CType(value, Image)
        If TypeOf value Is Icon Then Return CType(value, Icon).ToBitmap()
        If list IsNot Nothing AndAlso (TypeOf value Is Integer OrElse TypeOf value Is Short) Then
            Dim i As Integer = CInt(value)
            If i >= 0 AndAlso i < list.Images.Count Then Return list.Images(i)
        End If
        Return Nothing
    End Function

    ''' <summary>Fills r with the appearance's back colours, as a gradient when BackColor2 is set.</summary>
    Friend Sub FillBack(ByVal g As Graphics, ByVal app As Appearance, ByVal r As Rectangle)
        If app Is Nothing OrElse app.BackColor.IsEmpty OrElse r.Width <= 0 OrElse r.Height <= 0 Then Return
        Dim c2 As Color = If(app.BackColor2.IsEmpty, app.BackColor, app.BackColor2)
        Dim mode As Drawing2D.LinearGradientMode = If(app.BackGradientStyle = GradientStyle.Horizontal,
            Drawing2D.LinearGradientMode.Horizontal, Drawing2D.LinearGradientMode.Vertical)
        Using b As New Drawing2D.LinearGradientBrush(r, app.BackColor, c2, mode)
            g.FillRectangle(b, r)
        End Using
    End Sub
End Module

Public Class FontData
    Public Property Name As String
    Public Property Bold As DefaultableBoolean

    Public Property BoldAsString() As String
        Get
            Return (Bold = DefaultableBoolean.True).ToString()
        End Get
        Set(ByVal value As String)
            Bold = If(String.Equals(value, "True", StringComparison.OrdinalIgnoreCase), DefaultableBoolean.True, DefaultableBoolean.Default)
        End Set
    End Property
End Class

''' <summary>The appearances of a tool, group or item; each is there (not Nothing) before it is set.</summary>
Public Class AppearancesSmall
    Private ReadOnly m_Apps(3) As Appearance
    Friend Event Changed As EventHandler

    Private Property App(ByVal i As Integer) As Appearance
        Get
            If m_Apps(i) Is Nothing Then App(i) = New Appearance
            Return m_Apps(i)
        End Get
        Set(ByVal value As Appearance)
            If m_Apps(i) IsNot Nothing Then RemoveHandler m_Apps(i).Changed, AddressOf OnChanged
            m_Apps(i) = value
            If value IsNot Nothing Then AddHandler value.Changed, AddressOf OnChanged
            OnChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Private Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(Me, e)
    End Sub

    Public Property Appearance() As Appearance
        Get
            Return App(0)
        End Get
        Set(ByVal value As Appearance)
            App(0) = value
        End Set
    End Property

    Public Property ActiveAppearance() As Appearance
        Get
            Return App(1)
        End Get
        Set(ByVal value As Appearance)
            App(1) = value
        End Set
    End Property

    Public Property CheckedAppearance() As Appearance
        Get
            Return App(2)
        End Get
        Set(ByVal value As Appearance)
            App(2) = value
        End Set
    End Property

    Public Property HeaderAppearance() As Appearance
        Get
            Return App(3)
        End Get
        Set(ByVal value As Appearance)
            App(3) = value
        End Set
    End Property
End Class

Public Class Margins
    Public Property Top As Integer
    Public Property Bottom As Integer
    Public Property Left As Integer
    Public Property Right As Integer
End Class

''' <summary>
''' A list that is also looked up by key (case-insensitive), as the library's collections are.
''' The owner is told of each item added and of each removal.
''' </summary>
Public Class KeyedItems(Of T As Class)
    Inherits Collection(Of T)

    Private ReadOnly m_KeyOf As Func(Of T, String)
    Private ReadOnly m_Changed As Action(Of T)

    Friend Sub New(ByVal keyOf As Func(Of T, String), ByVal changed As Action(Of T))
        m_KeyOf = keyOf
        m_Changed = changed
    End Sub

    Default Public Overloads ReadOnly Property Item(ByVal key As String) As T
        Get
            Dim found As T = Find(key)
            If found Is Nothing Then Throw New ArgumentException("Key not found: " & key, "key")
            Return found
        End Get
    End Property

    Public Function Exists(ByVal key As String) As Boolean
        Return Find(key) IsNot Nothing
    End Function

    Friend Function Find(ByVal key As String) As T
        For Each x As T In Items
            If String.Equals(m_KeyOf(x), key, StringComparison.OrdinalIgnoreCase) Then Return x
        Next
        Return Nothing
    End Function

    Public Sub AddRange(ByVal values() As T)
        For Each x As T In values
            Add(x)
        Next
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal value As T)
        MyBase.InsertItem(index, value)
        If m_Changed IsNot Nothing Then m_Changed(value)
    End Sub

    Protected Overrides Sub SetItem(ByVal index As Integer, ByVal value As T)
        MyBase.SetItem(index, value)
        If m_Changed IsNot Nothing Then m_Changed(value)
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        MyBase.RemoveItem(index)
        If m_Changed IsNot Nothing Then m_Changed(Nothing)
    End Sub

    Protected Overrides Sub ClearItems()
        MyBase.ClearItems()
        If m_Changed IsNot Nothing Then m_Changed(Nothing)
    End Sub
End Class
