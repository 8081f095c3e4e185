''' <summary>
''' Contract for objects that can be told to refresh themselves.
''' </summary>
Public Interface IRefresh
  Sub Refresh()
End Interface
