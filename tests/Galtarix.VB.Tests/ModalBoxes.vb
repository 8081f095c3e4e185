Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Answers, while it lives, the modal boxes that come up on the test's thread, as a person would:
''' each box's text is kept in Seen, and the answer that the given function returns closes it.
''' </summary>
Public Class ModalBoxes
    Implements IDisposable

    Private ReadOnly m_oTimer As New Timer With {.Interval = 50}
    Private ReadOnly m_oAnswered As New HashSet(Of Form)

    Public ReadOnly Property Seen As New List(Of String)

    Public Sub New(ByVal fAnswer As Func(Of Form, DialogResult))
        AddHandler m_oTimer.Tick,
            Sub()
                For Each oForm As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso Not m_oAnswered.Contains(f)).ToList()
                    m_oAnswered.Add(oForm)
                    Seen.Add(BoxText(oForm))
                    oForm.DialogResult = fAnswer(oForm)
                Next
            End Sub
        m_oTimer.Start()
    End Sub

    ''' <summary>
    ''' Mono's message box keeps its text in a field of its own; another box gives its caption.
    ''' </summary>
    Private Shared Function BoxText(ByVal oForm As Form) As String
        Dim oField As FieldInfo = oForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(oField Is Nothing, oForm.Text, CStr(oField.GetValue(oForm)))
    End Function

    ''' <summary>
    ''' Types sText into the box's first text box, for boxes that ask for a word.
    ''' </summary>
    Public Shared Function Type(ByVal oForm As Form, ByVal sText As String) As DialogResult
        Dim oControls As New Queue(Of Control)({oForm})
        Do While oControls.Count > 0
            Dim oControl As Control = oControls.Dequeue()
            If TypeOf oControl Is TextBox Then oControl.Text = sText : Exit Do
            For Each oChild As Control In oControl.Controls
                oControls.Enqueue(oChild)
            Next
        Loop
        Return DialogResult.OK
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_oTimer.Dispose()
    End Sub
End Class
