' Exception type that adds no members to the base Exception.
Option Strict On
Option Explicit On

Public Class LoadCanceledException
    Inherits Exception
End Class
