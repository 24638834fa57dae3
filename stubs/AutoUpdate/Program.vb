' Stand-in for the self-updater (AutoUpdate.exe) that the updater downloads and starts: it records
' its arguments and the state file it finds beside it in autoupdate.log, then exits.
Imports System.IO

Module Program

    Sub Main(args As String())
        Dim folder = AppDomain.CurrentDomain.BaseDirectory
        Dim state = Path.Combine(folder, "appstate.xml")
        File.AppendAllText(Path.Combine(folder, "autoupdate.log"),
                           "ran with [" & String.Join(" ", args) & "] state: " &
                           If(File.Exists(state), File.ReadAllText(state).Replace(Environment.NewLine, " "), "(none)") & Environment.NewLine)
    End Sub

End Module
