' Stand-in for the command line reader of the maker's shared helper library Galtarix.Shared.
' Reads this process's command line; an option is a word after "/" (any case), its parameter the
' word that follows it. Not the maker's library.

''' <summary>
''' The options of this process's command line, e.g. <c>/U name /P password</c>.
''' </summary>
Public Class CommandLine

    Private ReadOnly m_sArgs As String()

    Public Sub New()
        Dim sAll As String() = Environment.GetCommandLineArgs()
        m_sArgs = sAll.Skip(1).ToArray()   ' the first is the program itself
    End Sub

    ''' <summary>True when /sOption stands on the command line.</summary>
    Public Function IsOption(ByVal sOption As String) As Boolean
        Return IndexOfOption(sOption) >= 0
    End Function

    ''' <summary>The word after /sOption; "" when the option or its parameter is absent.</summary>
    Public Function GetOptionParameter(ByVal sOption As String) As String
        Dim i As Integer = IndexOfOption(sOption)
        If i < 0 OrElse i + 1 >= m_sArgs.Length OrElse m_sArgs(i + 1).StartsWith("/") Then
            Return ""
        End If
        Return m_sArgs(i + 1)
    End Function

    Private Function IndexOfOption(ByVal sOption As String) As Integer
        For i As Integer = 0 To m_sArgs.Length - 1
            If String.Equals(m_sArgs(i), "/" & sOption, StringComparison.OrdinalIgnoreCase) Then
                Return i
            End If
        Next
        Return -1
    End Function

End Class
