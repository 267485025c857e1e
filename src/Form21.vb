' Lets the user pick a file path, starting from Form1.FormatoFile. Confirming writes the path to
' TimbraturaPercorso.txt in the startup folder and copies it back to Form1.FormatoFile. Every
' close calls Form1.riparti.
Imports System.IO
Public Class Form21

    Private Sub Form21_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including the close in Button2_Click, which happens after
        ' FormatoFile has been updated.
        Form1.riparti()
    End Sub
    Private Sub GetLanguage()
        ' The caption text comes from XmlDoc nodes under the form's Name, so each of these nodes
        ' must exist.
        Me.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Me").InnerText.Trim
        Button1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Button1").InnerText.Trim
        Button2.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Button2").InnerText.Trim
    End Sub

    Private Sub Form21_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        GetLanguage()
        TextBox1.Text = Form1.FormatoFile
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If OFD1.ShowDialog() = DialogResult.OK Then
            TextBox1.Text = OFD1.FileName
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' With an empty box nothing is saved and the form stays open.
        If TextBox1.Text <> "" Then
            ' StreamWriter with only a path overwrites the file, so it holds only the latest path.
            Dim writer As New StreamWriter(Application.StartupPath & "\TimbraturaPercorso.txt")
            writer.WriteLine(TextBox1.Text)
            writer.Close()
            Form1.FormatoFile = TextBox1.Text
            Me.Close()
        End If

    End Sub
End Class
