''' <summary>
''' Form class whose body declares no members or event handlers.
''' </summary>
Public Class frmSolveDescConflict

End Class
