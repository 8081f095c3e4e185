Option Strict Off
Option Explicit On

Friend Class Keyboard
	
	
	''' <summary>
	''' A key held down sets the high bit, so the Short is negative; state follows this thread's
	''' processed messages, not the hardware.
	''' </summary>
	Private Declare Function GetKeyState Lib "User32" (ByVal nVirtKey As Integer) As Short
	
	Private Shared VK_SHIFT As Integer = 16
	Private Shared VK_CONTROL As Integer = 17
	''' <summary>
	''' VK_MENU is the Windows virtual-key code for Alt.
	''' </summary>
	Private Shared VK_MENU As Integer = 18
	
	Public Shared Function CtrlKeyPressed() As Boolean
		' Check the state of the CTRL key
        If GetKeyState(VK_CONTROL)<0 Then
			CtrlKeyPressed = True
		Else
            CtrlKeyPressed = False
		End If
	End Function
	
	Public Shared Function ShiftKeyPressed() As Boolean
		' Check the state of the SHIFT key
        If GetKeyState(VK_SHIFT)<0 Then
			ShiftKeyPressed = True
		Else
            ShiftKeyPressed = False
		End If
	End Function
	
	Public Shared Function AltKeyPressed() As Boolean
		' Check the state of the Alt key
        If GetKeyState(VK_MENU)<0 Then
			AltKeyPressed = True
		Else
            AltKeyPressed = False
		End If
	End Function
End Class
