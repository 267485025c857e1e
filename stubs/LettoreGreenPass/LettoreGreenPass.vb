' Stand-in for the green-pass reader's host program, which Form78 asks on localhost:8082. No reader
' can be had here: the replies are the lines of a file that a run gives.
'
' Input: the file named as the first argument (GreenPass.txt in the current folder without one), one
' line "<pass>;<reply>" for each pass, e.g. "HC1:ROSSI;ROSSI,MARIO,1980-01-01,2022-12-31,si". It is
' read again at each request, so lines may be added while it runs.
' POST /dammigreen takes the pass read by Form78; POST /dammigreen2 then gives its reply once (a pass
' not in the file gets ",,,,no"), and "" while no pass waits.
' Written from the program's caller only (Form78.vb).
Module LettoreGreenPass
    Sub Main(ByVal args() As String)
        Dim file As String = If(args.Length > 0, args(0), "GreenPass.txt")
        Dim server As New System.Net.HttpListener
        server.Prefixes.Add("http://localhost:8082/")
        server.Start()
        Dim attesa As String = Nothing
        Do
            Dim richiesta = server.GetContext()
            Dim corpo As String = New System.IO.StreamReader(richiesta.Request.InputStream).ReadToEnd()
            Dim risposta As String = ""
            If richiesta.Request.Url.AbsolutePath = "/dammigreen" Then
                attesa = corpo
                risposta = "OK"
            ElseIf attesa IsNot Nothing Then
                risposta = ",,,,no"
                If System.IO.File.Exists(file) Then
                    For Each riga As String In System.IO.File.ReadAllLines(file)
                        If riga.StartsWith(attesa & ";") Then risposta = riga.Substring(attesa.Length + 1)
                    Next
                End If
                attesa = Nothing
            End If
            Dim dati() As Byte = System.Text.Encoding.UTF8.GetBytes(risposta)
            richiesta.Response.OutputStream.Write(dati, 0, dati.Length)
            richiesta.Response.Close()
        Loop
    End Sub
End Module
