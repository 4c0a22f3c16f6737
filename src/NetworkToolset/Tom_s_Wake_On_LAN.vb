' Declares an empty class with no members in this namespace.
Namespace NetworkToolset
Public Class Tom_s_Wake_On_LAN

End Class
End Namespace
