''' <summary>
''' Only the type that Module1's portsDatabaseWindowInstance declares; nothing opens it.
''' </summary>
Public Class PortsDB
    Inherits Form

End Class
