Public Class Form65
    ' Module1.controllaPassword only reads Form65.Visible to choose the multi-workstation check.
End Class
