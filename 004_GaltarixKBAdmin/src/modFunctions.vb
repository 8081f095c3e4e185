' Integer Max and Min helpers. On equal inputs, each returns a.
Option Strict Off
Option Explicit On 
Public Module modFunctions

    Friend Function Max(ByVal a As Integer, ByVal b As Integer) As Integer
        If a >= b Then
            Return a
        Else
            Return b
        End If
    End Function

    Friend Function Min(ByVal a As Integer, ByVal b As Integer) As Integer
        If a <= b Then
            Return a
        Else
            Return b
        End If
    End Function


End Module
