' Stand-in for nircmd.exe, the outside Windows command-line tool that the program starts from its own
' folder to move the mouse and click (Timer25 in tablet mode, Timer5 with mm.txt). No mouse is moved
' here: each command is only recorded.
'
' Output: nircmd.log beside this program, one line for each start with the arguments as given, e.g.
' "setcursor 790 33" and "sendmouse left click".
' Written from the program's callers only (Form1.18.vb, Form1.11.vb).
Module nircmd
    Sub Main(ByVal args() As String)
        ' The program names this file with a backslash ("...\nircmd.exe"), which Mono hands on as
        ' it is: the folder is the part before it.
        Dim programma As String = System.Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        Dim log As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(programma), "nircmd.log")
        System.IO.File.AppendAllText(log, String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module
