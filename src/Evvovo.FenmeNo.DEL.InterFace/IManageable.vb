' Declares a contract for objects exposing a readable and writable integer security level.
Imports Evvovo.FenmeNo.DEL.Rule

Public Interface IManageable
    Property SecurityLevel() As Integer
End Interface
