' Stand-in for Windows' service manager command (sc): query, create, start, stop and delete, with the
' services kept in the file named by SC_SERVICES_FILE (default: services.txt beside it), one a line:
' name|state|binPath.
Imports System.IO

Module Program

    Private Const NOT_FOUND As Integer = 1060
    Private Const EXISTS As Integer = 1073

    Function Main(args As String()) As Integer
        Dim file = Environment.GetEnvironmentVariable("SC_SERVICES_FILE")
        If String.IsNullOrEmpty(file) Then file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "services.txt")
        Dim services = If(IO.File.Exists(file), IO.File.ReadAllLines(file).Where(Function(l) l <> "").Select(Function(l) l.Split("|"c)).ToList(), New List(Of String()))
        If args.Length < 2 Then Return 87
        Dim name = args(1)
        Dim service = services.FirstOrDefault(Function(s) String.Equals(s(0), name, StringComparison.OrdinalIgnoreCase))

        Select Case args(0).ToLowerInvariant()
            Case "query"
                If service Is Nothing Then Return NOT_FOUND
                Console.WriteLine("SERVICE_NAME: " & service(0) & Environment.NewLine & "STATE: " & service(1))
            Case "create"
                If service IsNot Nothing Then Return EXISTS
                Dim binPath = ""
                For i = 2 To args.Length - 2
                    If args(i).ToLowerInvariant() = "binpath=" Then binPath = args(i + 1)
                Next
                services.Add({name, "STOPPED", binPath})
            Case "start", "stop"
                If service Is Nothing Then Return NOT_FOUND
                ' Only the stored state changes: nothing is launched, and starting a running or
                ' stopping a stopped service still succeeds, unlike sc, which runs the service
                ' program and fails those two.
                service(1) = If(args(0).ToLowerInvariant() = "start", "RUNNING", "STOPPED")
            Case "delete"
                If service Is Nothing Then Return NOT_FOUND
                services.Remove(service)
            Case Else
                Return 87
        End Select
        IO.File.WriteAllLines(file, services.Select(Function(s) String.Join("|", s)))
        Console.WriteLine("[SC] " & args(0) & " SUCCESS")
        Return 0
    End Function

End Module
