' Stand-in for SmartCat.exe, the program ScVersionUpForAWS updates (a host that can't be had here).
' The updater reads its file version (4.x, standard build) in the SmartCat folder and waits while a
' process of this name runs; started, the stand-in ends at once.
Module Program
    Sub Main()
    End Sub
End Module
