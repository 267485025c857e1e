' Brings up the terminal as Module1.Main does, on a new install with the given staff, and stamps
' codes through it. The tests run beside the program (see test.sh), so the data folder is the
' GiorniPresenze that Form1 falls back to.
Module Terminale
    Public ReadOnly Cartella As String = Path.Combine(Application.StartupPath, "GiorniPresenze")

    ' persone: "codice;nominativo", written as Form9 keeps them (DB.s3db Elenco and Elenco.csv).
    Public Function Avvia(ParamArray persone() As String) As Form1
        ' Every form of the earlier run goes, as at a new start of the program.
        Dim forme = RilevatoreVirtuale.My.MyProject.Forms
        For Each p In forme.GetType().GetProperties()
            If GetType(Form).IsAssignableFrom(p.PropertyType) AndAlso p.CanWrite Then p.SetValue(forme, Nothing)
        Next
        If Directory.Exists(Cartella) Then Directory.Delete(Cartella, True)
        Directory.CreateDirectory(Cartella)
        For Each f In {"Errori.s3db", "InOut.s3db", "Salvati.s3db"}
            File.Delete(Path.Combine(Application.StartupPath, f))
        Next
        ' A configured station: first start done, stamps of one person allowed a minute apart,
        ' the exit password set.
        File.WriteAllText(Path.Combine(Application.StartupPath, "è64.txt"), "falso")
        File.WriteAllText(Path.Combine(Application.StartupPath, "Tolleranza.txt"), "0")
        File.WriteAllText(Path.Combine(Cartella, "PW.txt"), "USCITA")
        File.WriteAllText(Path.Combine(Cartella, "Elenco.csv"), String.Join(vbCrLf, persone) & vbCrLf)
        For Each p In persone
            Dim campi = p.Split(";"c)
            GestioneDB.AggiornaP("INSERT INTO [Elenco] (Codice, Nominativo, Password) VALUES (@p0, @p1, '')", Cartella & "\DB.s3db", campi(0), campi(1))
        Next
        Module1.righeWindows()
        Module1.LoadLangXml()
        Module1.nfiIcona = New NotifyIcon()
        Dim terminale = RilevatoreVirtuale.My.MyProject.Forms.Form1
        terminale.Show()
        Attendi(500)
        Return terminale
    End Function

    ' Types the code as a person does and waits for the stamp to be handled.
    Public Sub Timbra(ByVal terminale As Form1, ByVal codice As String)
        terminale.TextBox1.Text = codice
        Attendi(1500)
    End Sub

    Public Sub Attendi(ByVal millisecondi As Integer)
        Dim fine = Now.AddMilliseconds(millisecondi)
        Do While Now < fine
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' Pumps the message loop until the condition holds, at most the given time: for what comes on
    ' the device stand-ins' own threads.
    Public Sub AttendiFinche(ByVal condizione As Func(Of Boolean), Optional ByVal millisecondi As Integer = 10000)
        Dim fine = Now.AddMilliseconds(millisecondi)
        Do Until condizione() OrElse Now > fine
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Function FileDelGiorno() As String
        Dim percorso = Path.Combine(Cartella, Today.ToString("yyyy-MM"), Today.Day & ".csv")
        Return If(File.Exists(percorso), File.ReadAllText(percorso), "")
    End Function

    Public Function Timbrature() As DataTable
        Return GestioneDB.Seleziona("SELECT CodDip, IO FROM [Timbrature] ORDER BY ID", Cartella & "\InOut.s3db", "").Tables(0)
    End Function
End Module
