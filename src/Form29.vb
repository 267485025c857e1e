Public Class Form29

    Private Sub Form29_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' esegui reads Form1.ImprontaOK after ShowDialog and Form1 never resets it, so every
        ' opening starts from "not verified". To do: capture a finger and compare it with the
        ' Finger row whose ID is Form1.TextBox1.Text (FingerOp4 AND/OR, OpFinger level), as
        ' Form25.verifica does, then set ImprontaOK = True and close.
        Form1.ImprontaOK = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
