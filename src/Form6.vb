Imports System.IO

''' <summary>
''' Password prompt that checks the typed text against a stored encrypted value and, on a match,
''' opens the form chosen by the numeric code in TextBox2.
''' </summary>
Public Class Form6
    Dim plainText As String
    Dim controlla As String
    Dim passPhrase As String
    Dim saltValue As String
    Dim hashAlgorithm As String
    Dim passwordIterations As Integer
    Dim initVector As String
    Dim keySize As Integer
    ''' <summary>
    ''' Holds the first line of Ammin.txt, read in Form6_Load; it stays empty until the form has
    ''' loaded.
    ''' </summary>
    Dim testone As String = ""

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        plainText = TextBox1.Text ' original plaintext
        ' The typed text is both the key and the expected result, so the check passes only when
        ' the stored value decrypts under that same text back to that text.
        passPhrase = TextBox1.Text        ' can be any string
        saltValue = "saltasimparar"        ' can be any string
        hashAlgorithm = "SHA1"             ' can be "MD5"
        passwordIterations = 2     ' can be any number
        initVector = "sePotessiavere10" ' must be 16 bytes
        keySize = 256                ' can be 192 or 128


        ' An empty first line in the file, or none at all (ReadLine gives Nothing, which VB
        ' compares as equal to ""), ends the click silently with no message.
        If testone = "" Then
            Exit Sub
        End If
        controlla = RijndaelSimple.Decrypt(testone, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)


        ' An empty decryption result takes the same Msg1 message as a mismatch.
        If controlla = "" Then
            MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
        Else

            If controlla = TextBox1.Text Then
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg2").InnerText.Trim)
                ' The accepted password is kept in Chiave before the target form opens.
                Chiave = TextBox1.Text
                ' The form is hidden before the dispatch below, so it is hidden even when TextBox2
                ' holds a code with no branch and no form opens.
                Me.Visible = False
            Else
                MsgBox(XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Msg1").InnerText.Trim)
                Exit Sub
            End If

            ' TextBox2 carries a code that selects the next form; any code not listed here opens
            ' nothing.
            If TextBox2.Text = "1" Then

                Form5.Show()
            ElseIf TextBox2.Text = "2" Then
                Form8.Show()
            ElseIf TextBox2.Text = "3" Then
                Form9.Show()
            ElseIf TextBox2.Text = "4" Then
                Form10.Show()
            ElseIf TextBox2.Text = "9" Then
                Form17.Show()

            ElseIf TextBox2.Text = "8" Then
                Form23.Show()
            ElseIf TextBox2.Text = "88" Then
                Form24.Show()
            ElseIf TextBox2.Text = "888" Then
                ' Code 888 shows Form1 again instead of opening a new form; FormClosing treats
                ' this same code as a special case.
                Form1.Visible = True
            ElseIf TextBox2.Text = "69" Then
                Form27.Show()
            ElseIf TextBox2.Text = "12" Then
                Form26.Show()
            ElseIf TextBox2.Text = "13" Then
                Form28.Show()
            ElseIf TextBox2.Text = "18" Then
                Form30.Show()
            ElseIf TextBox2.Text = "17" Then
                Form31.Show()
            ElseIf TextBox2.Text = "27" Then
                Form33.Show()
            ElseIf TextBox2.Text = "28" Then
                Form35.Show()
            ElseIf TextBox2.Text = "33" Then
                Form36.Show()
            ElseIf TextBox2.Text = "38" Then
                Form38.Show()
            ElseIf TextBox2.Text = "39" Then
                Form39.Show()
            ElseIf TextBox2.Text = "41" Then
                Form41.Show()
            ElseIf TextBox2.Text = "43" Then
                Form43.Show()
            ElseIf TextBox2.Text = "45" Then
                Form45.Show()
            ElseIf TextBox2.Text = "47" Then
                Form47.Show()
            ElseIf TextBox2.Text = "48" Then
                Form48.Show()
            ElseIf TextBox2.Text = "49" Then
                Form49.Show()
            ElseIf TextBox2.Text = "51" Then
                Form51.Show()
            ElseIf TextBox2.Text = "53" Then
                Form53.Show()
            ElseIf TextBox2.Text = "57" Then
                Form57.Show()
            ElseIf TextBox2.Text = "61" Then
                Form61.Show()
            ElseIf TextBox2.Text = "62" Then
                Form62.Show()

            ElseIf TextBox2.Text = "70" Then
                Form70.Show()
            ElseIf TextBox2.Text = "71" Then
                Form71.Show()
            ElseIf TextBox2.Text = "72" Then
                Form72.Show()
            End If



        End If


    End Sub

    Private Sub Form6_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' For every code except 888, closing this form calls Form1.riparti.
        If Not TextBox2.Text = "888" Then
            Form1.riparti()
        End If
    End Sub

    ''' <summary>
    ''' Looks up each caption under //root/&lt;form name&gt;/&lt;element&gt; in XmlDoc; a missing
    ''' node makes SelectSingleNode return Nothing, and reading InnerText then throws.
    ''' </summary>
    Private Sub GetLanguage()

        Me.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Me").InnerText.Trim
        Button1.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Button1").InnerText.Trim
        Label1.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label1").InnerText.Trim
        Label2.Text = XmlDoc.SelectSingleNode("//root/" + Me.Name + "/Label2").InnerText.Trim

    End Sub

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Timer25 on Form1 is stopped and Form20 is closed before the prompt is set up.
        Form1.Timer25.Stop()
        Form20.Close()

        GetLanguage()
        TextBox1.Text = ""

        ' The first line of Ammin.txt in the startup folder is the stored value; StreamReader
        ' throws if the file does not exist.
        Dim STrainerFile As New IO.StreamReader(Application.StartupPath & "\Ammin.txt")
        testone = STrainerFile.ReadLine
        STrainerFile.Close()

    End Sub
End Class
