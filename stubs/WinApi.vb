' Stand-in for the Windows DLL functions (kernel32, user32, satmail.dll) that Mono cannot bind.
Public Module WinApi
End Module
