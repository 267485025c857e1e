' Lets the user pick one of three shift modes from a localized combo box and saves the choice. On
' load, GetLanguage fills the captions and the three item strings from XmlDoc, and Form1.Turni and
' Form1.Multiday then decide which item is preselected. Button1 writes a fixed keyword to
' turni.txt under Form1.destinazione, updates both Form1 flags and closes the form. Closing calls
' Form1.riparti.
Imports System.IO
Public Class Form12
    ''' <summary>
    ''' These hold the localized item texts; GetLanguage must fill them before Load or Button1_Click
    ''' compares against them.
    ''' </summary>
    Dim ValoreSi As String
    Dim ValoreNo As String
    Dim ValoreMultiday As String

    Private Sub Form12_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, whether the user saved a choice or simply dismissed the form.
        Form1.riparti()
    End Sub

    Private Sub GetLanguage()
        Me.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Me").InnerText.Trim()
        Button1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Button1").InnerText.Trim()

        ComboBox1.Items.Clear()
        ValoreSi = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/CbxItem1").InnerText.Trim()
        ValoreNo = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/CbxItem2").InnerText.Trim()
        ValoreMultiday = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/CbxItem3").InnerText.Trim()
        ' The items are added in the same order as the three fields above, so each item's text
        ' equals the string it is compared against.
        ComboBox1.Items.AddRange(New Object() {XmlDoc.SelectSingleNode("//root/" & Me.Name & "/CbxItem1").InnerText.Trim(), XmlDoc.SelectSingleNode("//root/" & Me.Name & "/CbxItem2").InnerText.Trim(), XmlDoc.SelectSingleNode("//root/" & Me.Name & "/CbxItem3").InnerText.Trim()})


        Label1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label1").InnerText.Trim()
    End Sub
    
    Private Sub Form12_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetLanguage()

        ' Turni is checked first, so if both flags are true the "yes" item is shown.
        If Form1.Turni = True Then
            ComboBox1.Text = ValoreSi
        Else
            If Form1.Multiday = True Then
                ComboBox1.Text = ValoreMultiday
            Else
                ComboBox1.Text = ValoreNo
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The match uses the localized text, but each branch writes a fixed keyword ("Si", "No" or
        ' "Multiday"), so the file content does not depend on the language.
        If ComboBox1.Text = ValoreSi Then
            Dim scrivi As StreamWriter
            ' This StreamWriter constructor overwrites the file, so it holds only the latest
            ' keyword.
            scrivi = New StreamWriter(Form1.destinazione & "\turni.txt")
            scrivi.WriteLine("Si")
            scrivi.Close()
            Form1.Turni = True
            Form1.Multiday = False
            Me.Close()
        ElseIf ComboBox1.Text = ValoreNo Then
            Dim scrivi As StreamWriter
            scrivi = New StreamWriter(Form1.destinazione & "\turni.txt")
            scrivi.WriteLine("No")
            scrivi.Close()
            Form1.Turni = False
            Form1.Multiday = False
            Me.Close()
        ElseIf ComboBox1.Text = ValoreMultiday Then
            Dim scrivi As StreamWriter
            scrivi = New StreamWriter(Form1.destinazione & "\turni.txt")
            scrivi.WriteLine("Multiday")
            scrivi.Close()
            Form1.Turni = False
            Form1.Multiday = True
            ' multigiorni is called only for this choice, and only after both flags are set.
            Form1.multigiorni()
            Me.Close()
        Else
            ' Typed text that matches no item keeps the form open and shows the localized message
            ' instead.
            MsgBox(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Msg1").InnerText.Trim(), MsgBoxStyle.OkOnly)
        End If
    End Sub
End Class
