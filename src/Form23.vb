Public Class Form23

    Private Sub Form23_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The menu closed Form25 (with salvaimpronta set so Form1 stays open) before opening this
        ' form; it is reopened here when fingerprint stamping is on.
        If Form1.FingerOp1 = "Si" Or Form1.FingerOp1 = "Si, mantieni finestra principale sempre aperta" Then
            Form25.Show()
        End If
        Form1.salvaimpronta = False
        Form1.riparti()
    End Sub
End Class
