''' <summary>
''' A Windows form that adds no members of its own to Form.
''' </summary>
Public Class FComunes
    Inherits System.Windows.Forms.Form

End Class
