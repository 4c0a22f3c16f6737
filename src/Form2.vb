''' <summary>
''' Only the type that Module1's networkScannerWindowInstance declares; nothing opens it.
''' </summary>
Public Class Form2
    Inherits Form

End Class
