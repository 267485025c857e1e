''' <summary>
''' Edits the camera options kept in two files under Form1.destinazione. Load reads immag.txt (mode,
''' then camera position) and immag2.txt (photo upload) into the three combo boxes, and Button1
''' writes the same lines back in the same order. Saved values take effect only at the next start,
''' and closing the window, saved or not, calls Form1.riparti.
''' </summary>
Public Class Form17

    Private Sub Form17_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form17_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The camera names come from Form1, which lists the devices at start-up; the stored
        ' value is the position in that list.
        If Form1.elencoCam IsNot Nothing Then
            ComboBox2.Items.AddRange(Form1.elencoCam)
        End If
        Dim modo As String = ""
        Dim indice As Integer = 0
        If Global.System.IO.File.Exists(Form1.destinazione & "\immag.txt") Then
            Dim leggi As New Global.System.IO.StreamReader(Form1.destinazione & "\immag.txt")
            modo = leggi.ReadLine
            ' A second line that is not a number leaves indice at 0; a missing one gives
            ' CInt(Nothing), also 0.
            Try
                indice = CInt(leggi.ReadLine)
            Catch ex As Exception
            End Try
            leggi.Close()
        End If
        ' immag.txt line 1: "Si" camera shown, "Ni" active but hidden, anything else off.
        If modo = "Si" Then
            ComboBox1.SelectedIndex = 0
        ElseIf modo = "Ni" Then
            ComboBox1.SelectedIndex = 1
        Else
            ComboBox1.SelectedIndex = 2
        End If
        ' A stored position outside the list, such as 3 when two cameras were found, leaves
        ' ComboBox2 with nothing selected.
        If indice >= 0 And indice < ComboBox2.Items.Count Then
            ComboBox2.SelectedIndex = indice
        End If
        ' Upload is off unless the first line of immag2.txt is exactly "Si".
        ComboBox3.SelectedIndex = 1
        If Global.System.IO.File.Exists(Form1.destinazione & "\immag2.txt") Then
            Dim leggi2 As New Global.System.IO.StreamReader(Form1.destinazione & "\immag2.txt")
            If leggi2.ReadLine = "Si" Then ComboBox3.SelectedIndex = 0
            leggi2.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim scrivi As New Global.System.IO.StreamWriter(Form1.destinazione & "\immag.txt")
        If ComboBox1.SelectedIndex = 0 Then
            scrivi.WriteLine("Si")
        ElseIf ComboBox1.SelectedIndex = 1 Then
            scrivi.WriteLine("Ni")
        Else
            scrivi.WriteLine("No")
        End If
        ' With no camera selected, 0 is saved, so the next Load picks the first camera when there
        ' is one.
        If ComboBox2.SelectedIndex >= 0 Then
            scrivi.WriteLine(ComboBox2.SelectedIndex)
        Else
            scrivi.WriteLine(0)
        End If
        scrivi.Close()
        ' immag2.txt "Si" uploads the photos with the stamps.
        Dim scrivi2 As New Global.System.IO.StreamWriter(Form1.destinazione & "\immag2.txt")
        If ComboBox3.SelectedIndex = 0 Then
            scrivi2.WriteLine("Si")
        Else
            scrivi2.WriteLine("No")
        End If
        scrivi2.Close()
        MsgBox("Le impostazioni saranno applicate al prossimo avvio del programma")
        Me.Close()
    End Sub
End Class
