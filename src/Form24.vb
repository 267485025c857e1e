Public Class Form24

    Private Sub Form24_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.riparti()
    End Sub

    Private Sub Form24_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FingerOP and OpFinger are read by Form1 and Form25 by column position, and no other
        ' code creates them. FingerOP: ID, then FingerOp1-4 in columns 1-4. OpFinger: ID,
        ' level name, then the security level index in column 2 (Form25 reads Item(2)).
        If GestioneDB.controlla("SELECT * FROM [FingerOP]", Form1.destinazione & "\DB.s3db") = False Then
            GestioneDB.Aggiorna("CREATE TABLE [FingerOP] ([ID] INTEGER  PRIMARY KEY NOT NULL, [FingerOp1] vARCHAR(50)  NULL, [FingerOp2] vARCHAR(2)  NULL, [FingerOp3] vARCHAR(2)  NULL, [FingerOp4] vARCHAR(3)  NULL);", Form1.destinazione & "\DB.s3db", "")
        End If
        If GestioneDB.controlla("SELECT * FROM [OpFinger]", Form1.destinazione & "\DB.s3db") = False Then
            GestioneDB.Aggiorna("CREATE TABLE [OpFinger] ([ID] INTEGER  PRIMARY KEY NOT NULL, [Descrizione] vARCHAR(20)  NULL, [Livello] INTEGER  NULL);", Form1.destinazione & "\DB.s3db", "")
        End If

        ' Form1 loads FingerOp1-4 at start; any value other than the listed ones counts as off.
        If Form1.FingerOp1 = "Si" Then
            ComboBox1.SelectedIndex = 0
        ElseIf Form1.FingerOp1 = "Si, mantieni finestra principale sempre aperta" Then
            ComboBox1.SelectedIndex = 1
        Else
            ComboBox1.SelectedIndex = 2
        End If
        If Form1.FingerOp2 = "Si" Then
            ComboBox2.SelectedIndex = 0
        Else
            ComboBox2.SelectedIndex = 1
        End If
        If Form1.FingerOp3 = "Si" Then
            ComboBox3.SelectedIndex = 0
        Else
            ComboBox3.SelectedIndex = 1
        End If
        If Form1.FingerOp4 = "OR" Then
            ComboBox4.SelectedIndex = 1
        Else
            ComboBox4.SelectedIndex = 0
        End If
        ' Same fallback as Form25: index 4 (NORMAL) when nothing valid is stored.
        Try
            Dim ds As DataSet = GestioneDB.Seleziona("SELECT * FROM [OpFinger]", Form1.destinazione & "\DB.s3db", "")
            ComboBox5.SelectedIndex = ds.Tables(0).Rows(0).Item(2)
        Catch ex As Exception
            ComboBox5.SelectedIndex = 4
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' One row in each table, replaced on every save (DELETE then INSERT, as Form25.salva does).
        Try
            Dim db As String = Form1.destinazione & "\DB.s3db"
            GestioneDB.AggiornaP("DELETE FROM [FingerOP]", db)
            GestioneDB.AggiornaP("INSERT INTO [FingerOP] VALUES (1, @p0, @p1, @p2, @p3)", db, ComboBox1.Text, ComboBox2.Text, ComboBox3.Text, ComboBox4.Text)
            GestioneDB.AggiornaP("DELETE FROM [OpFinger]", db)
            GestioneDB.AggiornaP("INSERT INTO [OpFinger] VALUES (1, @p0, @p1)", db, ComboBox5.Text, ComboBox5.SelectedIndex)
        Catch ex As Exception
            MsgBox("Errore nel salvataggio delle opzioni: " & ex.Message)
            Exit Sub
        End Try
        ' FingerOp2-4 apply from the next stamp; FingerOp1 (Form25 at start) after a restart.
        Form1.FingerOp1 = ComboBox1.Text
        Form1.FingerOp2 = ComboBox2.Text
        Form1.FingerOp3 = ComboBox3.Text
        Form1.FingerOp4 = ComboBox4.Text
        Me.Close()
    End Sub
End Class
