' Declares two controls of the Main form as WithEvents fields, so Handles clauses can bind to
' their events.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Protected WithEvents LineShape4 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents cbPortNew As System.Windows.Forms.ComboBox

End Class
