' Stand-in for the maker's shared toolbar helpers (Galtarix.Shared.modToolbar). Not the maker's
' library.
Imports Infragistics.Win.UltraWinToolbars

Public Module modToolbar
    Private Const NO_ACCELERATOR As String = "NoAccelerator"

    ''' <summary>
    ''' Gives every entry of the main menu and of each popup menu an accelerator letter, the first
    ''' letter of its caption not yet taken in that menu. Captions that already hold one, and tools
    ''' tagged "NoAccelerator" with their menus, are left alone. The stand-in uses the same rule for
    ''' every language, so the languages key is not read.
    ''' </summary>
    Public Sub DefineAcceleratorKeys(ByVal oManager As UltraToolbarsManager, ByVal sLanguagesKey As String)
        For Each oToolbar As UltraToolbar In oManager.Toolbars
            If oToolbar.IsMainMenuBar Then DefineMenuKeys(oToolbar.Tools)
        Next
        For Each oTool As ToolBase In oManager.Tools
            If TypeOf oTool Is PopupMenuTool AndAlso Not NO_ACCELERATOR.Equals(oTool.Tag) Then
                DefineMenuKeys(CType(oTool, PopupMenuTool).Tools)
            End If
        Next
    End Sub

    Private Sub DefineMenuKeys(ByVal oTools As IEnumerable(Of ToolBase))
        Dim sUsed As String = ""
        For Each oTool As ToolBase In oTools
            Dim iPos As Integer = If(oTool.SharedProps.Caption, "").IndexOf("&"c)
            If iPos >= 0 AndAlso iPos + 1 < oTool.SharedProps.Caption.Length Then
                sUsed &= Char.ToUpperInvariant(oTool.SharedProps.Caption(iPos + 1))
            End If
        Next
        For Each oTool As ToolBase In oTools
            Dim sCaption As String = If(oTool.SharedProps.Caption, "")
            If NO_ACCELERATOR.Equals(oTool.Tag) OrElse sCaption.Contains("&") Then Continue For
            For i As Integer = 0 To sCaption.Length - 1
                Dim c As Char = Char.ToUpperInvariant(sCaption(i))
                If Char.IsLetterOrDigit(c) AndAlso Not sUsed.Contains(c) Then
                    sUsed &= c
                    oTool.SharedProps.Caption = sCaption.Insert(i, "&")
                    Exit For
                End If
            Next
        Next
    End Sub
End Module
