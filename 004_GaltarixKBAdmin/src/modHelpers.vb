' String helpers for the admin tool: one toggles a trailing asterisk on a caption, and one
' compares "major.minor" version strings numerically.
Option Strict Off
Option Explicit On 
Module modHelpers
    ''' <summary>
    ''' With bVisible True, appends "*" unless the text already ends with one. With False, cuts at
    ''' the last "*" and drops whatever follows it, so "Doc*" becomes "Doc" and "a*b" becomes "a".
    ''' </summary>
    Public Function ShowAskerisk(ByVal bVisible As Boolean, ByVal sText As String) As String

        If bVisible = True Then
            If Mid(sText, Len(sText)) <> "*" Then
                sText = sText & "*"
            End If
        Else
            If InStr(sText, "*") > 0 Then
                sText = Mid(sText, 1, InStrRev(sText, "*") - 1)
            End If
        End If
        ShowAskerisk = sText
    End Function

    ''' <summary>
    ''' Both strings must contain a dot. The parts are compared as integers, not text, so "2.10"
    ''' against "2.9" compares 10 with 9 and returns True.
    ''' </summary>
    Public Function IsVersionGreaterEqual(ByVal sTestVersion As String, ByVal sThanVersion As String) As Boolean

        Dim iTestMajor, iThanMajor As Integer
        Dim iTestMinor, iThanMinor As Integer

        iTestMajor = CInt(Mid(sTestVersion, 1, InStr(sTestVersion, ".") - 1))
        iThanMajor = CInt(Mid(sThanVersion, 1, InStr(sThanVersion, ".") - 1))

        If iTestMajor > iThanMajor Then
            Return True
        ElseIf iTestMajor < iThanMajor Then
            Return False
        ElseIf iTestMajor = iThanMajor Then
            iTestMinor = CInt(Mid(sTestVersion, InStr(sTestVersion, ".") + 1))
            iThanMinor = CInt(Mid(sThanVersion, InStr(sThanVersion, ".") + 1))
            If iTestMinor >= iThanMinor Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

End Module
