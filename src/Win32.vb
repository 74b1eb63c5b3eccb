''' <summary>
''' Windows CE notification events, at their system values.
''' </summary>
Public Enum NotificationEvent
    None = 0
    Wakeup = 11
End Enum

Public Class Win32
    ''' <summary>
    ''' Registers the program to run when the event happens; None clears its registrations.
    ''' </summary>
    Public Declare Unicode Function CeRunAppAtEvent Lib "coredll.dll" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPWStr)> ByVal AppName As String, ByVal WhichEvent As NotificationEvent) As Boolean
End Class
