Module Module1
    ' Set by Form1 when it is shown; the Configure dialog clears it when the AutoPlay handlers
    ' are removed, so that closing PhotoWizz does not register them again.
    Public reinstateHandlers As Boolean
    ' True while the Configure dialog is open, which stops the transfer.
    Public configopen As Boolean
    ' The viewer program and its arguments, as started when a transfer is complete.
    Public AppPath As String

    Public Const SW_RESTORE As Integer = 9
    Public Declare Function IsIconic Lib "user32" (ByVal hwnd As Integer) As Boolean
    Public Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Boolean
End Module
