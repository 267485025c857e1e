' The staff list (Form9), opened as an administrator does from the terminal: menu "Modifica Elenco
' Personale", the admin password in Form6, then Form9.
Public Class Form9Test
    <Fact>
    Public Sub UnNominativoSalvatoVaInElencoEInElencoCsvEPuoTimbrare()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim elenco = ApriElenco(rilevatore)
        Try
            elenco.Button6.PerformClick()
            elenco.CodiceTextBox.Text = "000002"
            elenco.NominativoTextBox.Text = "BIANCHI ANNA"
            Assert.Equal({Testo("Msg12")}, Messaggi(Sub() elenco.Button4.PerformClick()))
            Terminale.Attendi(1500)
            Assert.Equal({"000001;ROSSI MARIO", "000002;BIANCHI ANNA"}, Nominativi())
            Assert.Contains("000002;BIANCHI ANNA" & vbCrLf, File.ReadAllText(Path.Combine(Terminale.Cartella, "Elenco.csv")))
        Finally
            elenco.Close()
        End Try
        Terminale.Timbra(rilevatore, "000002")
        Assert.Equal("000002", Terminale.Timbrature().Rows(0)("CodDip"))
    End Sub

    ' Without a licence Form1.maxDip is 3: a fourth person is refused, while one of the three can
    ' still be edited.
    <Fact>
    Public Sub SenzaLicenzaIlQuartoNominativoERifiutato()
        Dim rilevatore = Terminale.Avvia("000001;A", "000002;B", "000003;C")
        Dim elenco = ApriElenco(rilevatore)
        Try
            elenco.Button6.PerformClick()
            elenco.CodiceTextBox.Text = "000004"
            elenco.NominativoTextBox.Text = "D"
            Assert.Equal({Testo("Msg13")}, Messaggi(Sub() elenco.Button4.PerformClick()))
            Assert.Equal({"000001;A", "000002;B", "000003;C"}, Nominativi())

            elenco.DataGridView1.ClearSelection()
            elenco.DataGridView1.Rows(2).Selected = True
            Assert.Equal("000003", elenco.CodiceTextBox.Text)
            elenco.NominativoTextBox.Text = "C2"
            Assert.Equal({Testo("Msg23"), Testo("Msg12")}, Messaggi(Sub() elenco.Button4.PerformClick(), DialogResult.Yes))
            Assert.Equal({"000001;A", "000002;B", "000003;C2"}, Nominativi())
        Finally
            elenco.Close()
        End Try
    End Sub

    ' The file starts with the header as Button9 exports it; the code already in the list keeps its
    ' person, and a blank line does not end the file. A cancelled dialog imports nothing again.
    <Fact>
    Public Sub LImportazioneCsvSaltaChiEGiaInElenco()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim csv = Path.Combine(Terminale.Cartella, "Importa.csv")
        File.WriteAllText(csv, "Codice;Nominativo;Password;CodiceFiscale;Categoria;Opzionale;Opzionale2;Opzionale3;Opzionale4;Opzionale5;Opzionale6" & vbCrLf &
                          "000001;Altro Nome;;;;;;;;;" & vbCrLf & vbCrLf & "000002;Bianchi Anna;;;;;;;;;" & vbCrLf)
        Dim elenco = ApriElenco(rilevatore)
        Try
            elenco.OFD1.FileName = csv
            Assert.Equal({Testo("Msg20")}, Messaggi(Sub() elenco.Button11.PerformClick()))
            Assert.Equal({"000001;ROSSI MARIO", "000002;BIANCHI ANNA"}, Nominativi())
            Assert.Equal({"Selezionare un file"}, Messaggi(Sub() elenco.Button11.PerformClick(), DialogResult.Cancel))
        Finally
            elenco.Close()
        End Try
    End Sub

    ' The export (Button9) has a header field for each column of the rows.
    <Fact>
    Public Sub LEsportazioneCsvHaUnaTestataPerOgniColonna()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim csv = Path.Combine(Terminale.Cartella, "Esporta.csv")
        Dim elenco = ApriElenco(rilevatore)
        Try
            elenco.ComboBox1.Text = ";"
            elenco.SFD.FileName = csv
            Messaggi(Sub() elenco.Button9.PerformClick())
            Dim righe = File.ReadAllLines(csv)
            Assert.Equal(11, righe(0).Split(";"c).Length)
            Assert.Equal(11, righe(1).Split(";"c).Length)
        Finally
            elenco.Close()
        End Try
    End Sub

    ' Giving a person the tax code of another, and confirming, deletes the other and keeps the
    ' person with the new tax code.
    <Fact>
    Public Sub UnCodiceFiscaleDiUnAltroSostituisceLAltro()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        GestioneDB.AggiornaP("UPDATE [Elenco] SET CodiceFiscale = 'RSSMRA80A01H501U' WHERE Codice = '000001'", Terminale.Cartella & "\DB.s3db")
        GestioneDB.AggiornaP("UPDATE [Elenco] SET CodiceFiscale = 'BNCNNA80A41H501X' WHERE Codice = '000002'", Terminale.Cartella & "\DB.s3db")
        Dim elenco = ApriElenco(rilevatore)
        Try
            elenco.CodiceTextBox.Text = "000001"
            elenco.NominativoTextBox.Text = "ROSSI MARIO"
            elenco.PasswordTextBox.Text = ""
            elenco.CodiceFiscaleTextBox.Text = "BNCNNA80A41H501X"
            Assert.Equal({Testo("Msg10"), Testo("Msg23"), Testo("Msg12")}, Messaggi(Sub() elenco.Button4.PerformClick(), DialogResult.Yes))
            Assert.Equal({"000001;ROSSI MARIO"}, Nominativi())
            Assert.Equal("BNCNNA80A41H501X", GestioneDB.Seleziona("SELECT CodiceFiscale FROM [Elenco]", Terminale.Cartella & "\DB.s3db", "").Tables(0).Rows(0)(0))
        Finally
            elenco.Close()
        End Try
    End Sub

    ' Zentalix (Op.txt) rebuilds the staff list from elenco.csv at the start; a blank line in the
    ' file does not end the list.
    <Fact>
    Public Sub LElencoZentalixNonSiFermaAUnaRigaVuota()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        File.WriteAllText(Path.Combine(Terminale.Cartella, "elenco.csv"), "000001;ROSSI MARIO;;" & vbCrLf & vbCrLf & "000002;BIANCHI ANNA;;" & vbCrLf)
        rilevatore.aggiornaelencodacsv()
        Assert.Equal({"000001;ROSSI MARIO", "000002;BIANCHI ANNA"}, Nominativi())
    End Sub

    ' With a filter typed, "Crea per tutti" (Button8) saves the badge of each person shown.
    <Fact>
    Public Sub IBadgeSonoCreatiPerINominativiFiltrati()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO", "000002;BIANCHI ANNA")
        Dim cartella = Path.Combine(Terminale.Cartella, "Badge")
        Directory.CreateDirectory(cartella)
        Dim elenco = ApriElenco(rilevatore)
        Try
            elenco.TextBox4.Text = "BIANCHI"
            elenco.TextBox1.Text = cartella
            Assert.Equal({Testo("Msg18")}, Messaggi(Sub() elenco.Button8.PerformClick()))
            Assert.Equal({"000002-BIANCHI ANNA.jpg"}, Directory.GetFiles(cartella).Select(Function(f) Path.GetFileName(f)).ToArray())
        Finally
            elenco.Close()
        End Try
    End Sub

    ' Button10 saves the bare code of the selected person in the format chosen, QR code included.
    <Fact>
    Public Sub IlCodiceQrDelNominativoSelezionatoVieneSalvato()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim cartella = Path.Combine(Terminale.Cartella, "Badge")
        Directory.CreateDirectory(cartella)
        Dim elenco = ApriElenco(rilevatore)
        Try
            elenco.DataGridView1.Rows(0).Selected = True
            elenco.TextBox1.Text = cartella
            elenco.ComboBox2.Text = "QR_code"
            elenco.Button10.PerformClick()
            Assert.True(File.Exists(Path.Combine(cartella, "000001-ROSSI MARIO.jpg")))
        Finally
            elenco.Close()
        End Try
    End Sub

    ' "Carica foto" (Button20) keeps the photo of the selected person as <code>.jpg in
    ' FotoIdentificativa and shows it; "Elimina foto" (Button17) removes it.
    <Fact>
    Public Sub LaFotoVieneCaricataEPoiEliminata()
        Dim rilevatore = Terminale.Avvia("000001;ROSSI MARIO")
        Dim foto = Path.Combine(Terminale.Cartella, "foto.png")
        Using immagine As New System.Drawing.Bitmap(20, 30)
            immagine.Save(foto)
        End Using
        Dim archiviata = Path.Combine(Terminale.Cartella, "FotoIdentificativa", "000001.jpg")
        Dim elenco = ApriElenco(rilevatore)
        Try
            elenco.OFD2.FileName = foto
            Assert.Equal({Testo("Msg22")}, Messaggi(Sub() elenco.Button20.PerformClick()))
            Assert.True(File.Exists(archiviata))
            Assert.Equal(30, elenco.PictureBox2.Image.Height)
            elenco.Button17.PerformClick()
            Assert.False(File.Exists(archiviata))
        Finally
            elenco.Close()
        End Try
    End Sub

    ' Ammin.txt is written as Form7 writes it and read by Form6 as it loads; Form6 opens Form9 for
    ' code "3". Neither the file nor Form6 is left behind for other tests.
    Private Function ApriElenco(ByVal rilevatore As Form1) As Form9
        Dim ammin = Path.Combine(Application.StartupPath, "Ammin.txt")
        Dim cifrata = Module1.RijndaelSimple.Encrypt("ADMIN1", "ADMIN1", "saltasimparar", "SHA1", 2, "sePotessiavere10", 256)
        File.WriteAllText(ammin, cifrata & vbCrLf)
        RilevatoreVirtuale.My.MyProject.Forms.Form6 = Nothing
        rilevatore.ModificaElencoPersonaleToolStripMenuItem.PerformClick()
        File.Delete(ammin)
        Dim accesso = RilevatoreVirtuale.My.MyProject.Forms.Form6
        accesso.TextBox1.Text = "ADMIN1"
        Call Messaggi(Sub() accesso.Button1.PerformClick())
        RilevatoreVirtuale.My.MyProject.Forms.Form6 = Nothing
        Terminale.Attendi(300)
        Return RilevatoreVirtuale.My.MyProject.Forms.Form9
    End Function

    ' Runs azione, answering each message box it shows with risposta (or its only button), and
    ' returns their texts. A file dialog is answered after a second: closed when risposta is Cancel,
    ' otherwise with its Open or Save button, which takes its FileName as it was set.
    Private Function Messaggi(ByVal azione As Action, Optional ByVal risposta As DialogResult = DialogResult.OK) As String()
        Dim testi As New List(Of String)
        Dim aperto = 0
        Dim rispondi As New Timer With {.Interval = 100}
        AddHandler rispondi.Tick,
            Sub()
                For Each finestra In Application.OpenForms.Cast(Of Form)().ToList()
                    If finestra.GetType().Name = "MessageBoxForm" Then
                        testi.Add(CStr(finestra.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(finestra)))
                        Dim pulsanti = finestra.Controls.OfType(Of Button)()
                        Dim pulsante = If(pulsanti.FirstOrDefault(Function(p) p.DialogResult = risposta), pulsanti.First())
                        pulsante.PerformClick()
                    ElseIf finestra.GetType().Name = "DialogForm" Then
                        ' Mono's file dialog can deadlock when it is closed while it still makes
                        ' thumbnails of the folder's images, so it stays open for a second first.
                        aperto += 1
                        If aperto >= 10 Then
                            aperto = 0
                            Dim apri = finestra.Controls.OfType(Of Button)().FirstOrDefault(Function(p) p.Text = "Open" Or p.Text = "Save")
                            If risposta = DialogResult.Cancel Or apri Is Nothing Then finestra.Close() Else apri.PerformClick()
                        End If
                    End If
                Next
            End Sub
        rispondi.Start()
        Try
            azione()
        Finally
            rispondi.Dispose()
        End Try
        Return testi.ToArray()
    End Function

    Private Function Testo(ByVal nodo As String) As String
        Return XmlDoc.SelectSingleNode("//root/Form9/" & nodo).InnerText.Trim
    End Function

    Private Function Nominativi() As String()
        Dim righe = GestioneDB.Seleziona("SELECT Codice, Nominativo FROM [Elenco] ORDER BY Codice", Terminale.Cartella & "\DB.s3db", "").Tables(0).Rows
        Return righe.Cast(Of DataRow)().Select(Function(r) r(0).ToString & ";" & r(1).ToString).ToArray()
    End Function
End Class
