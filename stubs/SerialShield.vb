' STAND-IN: the SerialShield licence component is outside code that is not to be had here.
' This stand-in keeps the licence in force: it is never unlocked and refuses every key.

Public Class SerialShield

    ' True only on a licensed copy; this stand-in never is one.
    Public Shared Function SS_IsUnlocked() As Boolean
        Return False
    End Function

    ' Hands a key to the licence component; every key is refused.
    Public Shared Function SS_Unlock(ByVal Key As String) As Boolean
        Return False
    End Function

    ' Removes the licence from this machine; there is none to remove.
    Public Shared Sub SS_RemoveLicense()
    End Sub

End Class
