''' <summary>
''' Status values plus output targets with fixed numbers 1 to 3.
''' </summary>
Public Enum AppStatus
  Started
  Stopped
End Enum
Public Enum WriteMethod
  None = 3
  ToPdb = 2
  ToClipBoard = 1
End Enum
