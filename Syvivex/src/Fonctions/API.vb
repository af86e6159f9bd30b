Namespace Fonctions
''' <summary>
''' Appels aux fonctions du système Windows.
''' </summary>
Friend Class API

    Friend Declare Function IsWow64Process Lib "kernel32" (ByVal hProcess As IntPtr, ByRef wow64Process As Boolean) As Boolean

End Class
End Namespace
