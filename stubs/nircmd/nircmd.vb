' Stand-in for nircmd.exe, the outside Windows command-line tool that the program starts from its own
' folder to move the mouse and click (Timer25 in tablet mode, Timer5 with mm.txt). No mouse is moved
' here: each command is only recorded.
'
' Output: nircmd.log beside this program, one line for each start with the arguments as given, e.g.
' "setcursor 790 33" and "sendmouse left click".
' nircmd.log.lock is there only while a start writes.
' Written from the program's callers only (Form1.ElencoDaCsv.vb, Form1.MenuImpostazioni.vb).
Module nircmd
    Sub Main(ByVal args() As String)
        ' The program names this file with a backslash ("...\nircmd.exe"), which Mono hands on as
        ' it is: the folder is the part before it.
        Dim programma As String = System.Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        Dim log As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(programma), "nircmd.log")
        ' Two starts can run at once, and under Mono both can append at the same position. Creating
        ' nircmd.log.lock with CreateNew succeeds for one process only, so it serves as a lock; one
        ' left by a killed start is taken over after five seconds.
        Dim blocco As String = log & ".lock"
        Dim fine As Date = Now.AddSeconds(5)
        Dim lck As System.IO.FileStream = Nothing
        Do While lck Is Nothing AndAlso Now < fine
            Try
                lck = New System.IO.FileStream(blocco, System.IO.FileMode.CreateNew)
            Catch ex As System.IO.IOException
                System.Threading.Thread.Sleep(20)
            End Try
        Loop
        Try
            System.IO.File.AppendAllText(log, String.Join(" ", args) & Environment.NewLine)
        Finally
            If lck IsNot Nothing Then lck.Close()
            System.IO.File.Delete(blocco)
        End Try
    End Sub
End Module
