' Lets the user set three yes/no options whose on-screen texts come from the shared XmlDoc, under
' the node named after this form. GetLanguage must run first at load: it fills the combo boxes and
' captures ComboBox1's two item texts in ValoreSi and ValoreNo. Load and Button1 then map Form1's
' "Si"/"No" flags to and from those texts. Saving writes the flags to SmartCard.txt, opens
' HelloCardForm and closes this form, which calls Form1.riparti.
Imports System.IO

Public Class Form31
    Dim ValoreSi As String
    Dim ValoreNo As String

    ''' <summary>
    ''' This runs on every close, including the one at the end of Button1_Click, so riparti runs
    ''' after HelloCardForm has been shown.
    ''' </summary>
    Private Sub Form31_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub
    Private Sub GetLanguage()
        Me.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Me").InnerText.Trim
        Button1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Button1").InnerText.Trim

        ' Clearing first keeps items from doubling if the texts are loaded again.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()

        ' All three boxes are read against ComboBox1's item texts, so ComboBox2 and ComboBox3
        ' count as "Si" only when their text equals ComboBox1's first item.
        ValoreSi = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ComboBox1.Items0").InnerText.Trim
        ValoreNo = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ComboBox1.Items1").InnerText.Trim

        ComboBox1.Items.AddRange({XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ComboBox1.Items0").InnerText.Trim, _
                                   XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ComboBox1.Items1").InnerText.Trim})

        ComboBox2.Items.AddRange({XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ComboBox2.Items0").InnerText.Trim, _
                                   XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ComboBox2.Items1").InnerText.Trim})

        ComboBox3.Items.AddRange({XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ComboBox3.Items0").InnerText.Trim, _
                                   XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ComboBox3.Items1").InnerText.Trim})

        Label1.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label1").InnerText.Trim
        Label2.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label2").InnerText.Trim
        Label3.Text = XmlDoc.SelectSingleNode("//root/" & Me.Name & "/Label3").InnerText.Trim

    End Sub

    Private Sub Form31_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetLanguage()
        ' Any flag value other than "Si", empty included, shows as the "No" text.
        If Form1.Smartcard = "Si" Then
            ComboBox1.Text = ValoreSi
        Else
            ComboBox1.Text = ValoreNo
        End If
        If Form1.FinPri = "Si" Then
            ComboBox2.Text = ValoreSi
        Else
            ComboBox2.Text = ValoreNo
        End If
        If Form1.AggiuntaSmart = "Si" Then
            ComboBox3.Text = ValoreSi
        Else
            ComboBox3.Text = ValoreNo
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The file is overwritten with three lines, in the order Smartcard, FinPri, AggiuntaSmart;
        ' any text other than ValoreSi, such as a typed one, is stored as "No".
        Dim sw As New StreamWriter(Application.StartupPath & "\SmartCard.txt")
        If ComboBox1.Text = ValoreSi Then
            sw.WriteLine("Si")
            Form1.Smartcard = "Si"
        Else
            Form1.Smartcard = "No"
            sw.WriteLine("No")
        End If
        If ComboBox2.Text = ValoreSi Then
            sw.WriteLine("Si")
            Form1.FinPri = "Si"
        Else
            Form1.FinPri = "No"
            sw.WriteLine("No")
        End If
        If ComboBox3.Text = ValoreSi Then
            sw.WriteLine("Si")
            Form1.AggiuntaSmart = "Si"
        Else
            Form1.AggiuntaSmart = "No"
            sw.WriteLine("No")
        End If
        sw.Close()
        ' With ComboBox1 on its first item and ComboBox2 on its second, Form1 is hidden; "And"
        ' runs both XML lookups.
        If ComboBox2.Text.Equals(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ComboBox2.Items1").InnerText.Trim) And ComboBox1.Text.Equals(XmlDoc.SelectSingleNode("//root/" & Me.Name & "/ComboBox1.Items0").InnerText.Trim) Then
            Form1.Visible = False
        End If
        HelloCardForm.Show()
        Me.Close()
    End Sub
End Class
