Imports System.Xml.Linq
Imports GalmelioMais.Core.Extensions
Imports GalmelioMais.Core.Extensions.Collections
Imports GalmelioMais.Core.Shared

Namespace Services

    ''' <summary>The hours saved for each ITaskGalmelio type, keyed by its full name (tasks.xml).</summary>
    Public Class TaskSchedulesFileDictionary

        Private ReadOnly Property FilePath As String
            Get
                ' AppPath() is joined by plain concatenation, so it must already end with a path
                ' separator.
                Return C.Config.AppPath() & "tasks.xml"
            End Get
        End Property

        Public Function LoadDictionary() As Dictionary(Of String, String)
            Dim result As New Dictionary(Of String, String)
            If Not IO.File.Exists(FilePath) Then Return result
            ' Each <Task Type="..." Hours="..."/> element becomes one entry, and a repeated Type
            ' keeps the last one read. A Task without a Type attribute gives a Nothing key, which
            ' the dictionary rejects with an exception.
            For Each el In XDocument.Load(FilePath).Root.Elements("Task")
                result(el.@Type) = el.@Hours
            Next
            Return result
        End Function

        Public Function PersistDictionary(dictionary As Dictionary(Of String, String)) As Boolean
            ' The file is rebuilt from the dictionary alone, so keys removed from it disappear
            ' from the file. Hours strings such as "8;14" are stored exactly as given.
            Dim doc As New XDocument(New XElement("Tasks", From kv In dictionary Select <Task Type=<%= kv.Key %> Hours=<%= kv.Value %>/>))
            doc.Save(FilePath)
            ' The result is always True; a failing save throws to the caller instead.
            Return True
        End Function

    End Class

    ''' <summary>The addresses each background run calls (urls.txt, one a line).</summary>
    Public Class TaskUrlsFile

        Private Shared ReadOnly Property FilePath As String
            Get
                Return C.Config.AppPath() & "urls.txt"
            End Get
        End Property

        Public Shared Function Load() As List(Of String)
            If Not IO.File.Exists(FilePath) Then Return New List(Of String)
            ' Blank and whitespace-only lines are skipped, but the remaining lines are returned
            ' untrimmed.
            Return IO.File.ReadAllLines(FilePath).Where(Function(x) x.Trim() <> "").ToList()
        End Function

        ''' <summary>Saves only the valid absolute HTTP(S) addresses.</summary>
        Public Shared Sub Persist(urls As List(Of String))
            Dim valid = urls.Select(Function(x) x.Trim()).Where(Function(x)
                                                                    Dim u As Uri = Nothing
                                                                    Return Uri.TryCreate(x, UriKind.Absolute, u) AndAlso (u.Scheme = Uri.UriSchemeHttp OrElse u.Scheme = Uri.UriSchemeHttps)
                                                                End Function)
            ' The file is overwritten, so an empty or all-invalid list leaves an empty file.
            IO.File.WriteAllLines(FilePath, valid)
        End Sub

    End Class

    Public Class TaskUtilities

        ''' <summary>(app, type) for each ITaskGalmelio class in the DLLs of each saved app's bin folder.</summary>
        Public Shared Function LoadInstalledTasks() As List(Of Tuple(Of AppItem, Type))
            Dim result As New List(Of Tuple(Of AppItem, Type))
            ' Only applications with a non-blank saved path are searched, each in the bin folder
            ' under that path.
            For Each saved In New MyXML.Config.Pathes().LoadAsList()
                Dim bin = IO.Path.Combine(saved.AppPath, "bin")
                If Not IO.Directory.Exists(bin) Then Continue For
                For Each dll In IO.Directory.GetFiles(bin, "*.dll")
                    Try
                        ' When GetTypes cannot load every type it throws, and the whole DLL is
                        ' skipped after logging. The scan then goes on with the next file.
                        Dim types = Reflection.Assembly.LoadFile(dll).GetTypes()
                        ' Only concrete classes are kept, because RunTasks creates each one with
                        ' Activator.CreateInstance.
                        For Each t In types.Where(Function(x) GetType(ITaskGalmelio).IsAssignableFrom(x) AndAlso x.IsClass AndAlso Not x.IsAbstract)
                            result.Add(Tuple.Create(saved.App, t))
                        Next
                    Catch ex As Exception
                        Log.Write(ex, "Tarefas de " & dll)
                    End Try
                Next
            Next
            Return result
        End Function

    End Class

    ''' <summary>One background run: updates, periodic tasks, URL calls and database backups.</summary>
    Public Class TimerTick

        ''' <summary>Runs every step; a failing step is logged and the others go on.</summary>
        Public Sub Work(force As Boolean)
            ' The Manager for the backup step is created when this list is built. If its
            ' constructor throws, Work fails before any step runs, since the list is built outside
            ' the per-step Try.
            Dim steps As New List(Of Tuple(Of String, Action)) From {
                Tuple.Create(Of String, Action)("Atualizações", Sub() UpdateApps(force)),
                Tuple.Create(Of String, Action)("Tarefas", AddressOf RunTasks),
                Tuple.Create(Of String, Action)("Urls", AddressOf CallUrls),
                Tuple.Create(Of String, Action)("Cópias de segurança", AddressOf New MSSQL.Backup.Manager().RunScheduled)
            }
            For Each s In steps
                Try
                    s.Item2.Invoke()
                Catch ex As Exception
                    Log.Write(ex, "TimerTick " & s.Item1)
                End Try
            Next
        End Sub

        ''' <summary>
        ''' Per Configs: on the saved day (0 every day) and hour (-1 every hour), Frequencia 0 installs,
        ''' 1 downloads into Caminho, 2 only logs, 3 does nothing. force installs now.
        ''' </summary>
        Private Sub UpdateApps(force As Boolean)
            Dim cfg = New MyXML.Config.Configs().Load()
            ' force acts as Frequencia 0 and skips the checks below for Frequencia 3, day and
            ' hour.
            Dim frequencia = If(force, 0, cfg.Frequencia)
            If Not force Then
                If frequencia = 3 Then Return
                ' Weekday(Now) gives 1 for Sunday through 7 for Saturday, matching Dias. For
                ' example, Dias = 2 lets updates through only on Mondays.
                If cfg.Dias <> 0 AndAlso cfg.Dias <> Weekday(Now) Then Return
                ' With Horas = 3, any run between 03:00 and 03:59 passes this check, so every run
                ' in that hour goes on.
                If cfg.Horas <> -1 AndAlso cfg.Horas <> Now.Hour Then Return
            End If

            Dim updated As New List(Of AppItem)
            For Each saved In New MyXML.Config.Pathes().LoadAsList()
                Dim policy As New AppHelper.Policy(saved.App)
                Dim firstInstall = policy.CanBeTransferedForLowNumberOfFiles()
                ' An application goes on when CanBeTransferedForLowNumberOfFiles is true.
                ' Otherwise it goes on only when both CanBeTransferedForOlderVersionInstalled and
                ' CanBeTransferedForOkLicence are true, and it is skipped in every other case.
                If Not firstInstall AndAlso Not (policy.CanBeTransferedForOlderVersionInstalled() AndAlso policy.CanBeTransferedForOkLicence()) Then Continue For

                Dim web = MyXML.Web.Load(saved.App)
                If frequencia = 2 Then
                    Log.Write("Nova versão " & web.Assembly & " disponível para " & saved.App.GetName() & ".")
                    Continue For
                End If

                ' With Frequencia 1 the package stays in Caminho. With Frequencia 0 it goes to a
                ' per-application folder under TmpPath, from which Update installs it.
                Dim folder = If(frequencia = 1, cfg.Caminho, IO.Path.Combine(C.Config.TmpPath, saved.App.GetName()))
                IO.Directory.CreateDirectory(folder)
                Dim file = IO.Path.Combine(folder, IO.Path.GetFileName(web.File))
                Dim downloader As New WebFileDownloader
                Dim failure As Exception = Nothing
                ' Download reports failure through this event instead of throwing, and it returns
                ' only when finished. So failure is already set when it is tested below.
                AddHandler downloader.DownloadFailed, Sub(ex) failure = ex
                downloader.Download(downloader.GetURLRootFolder(saved.App.GetName() & "/" & web.File), file)
                If failure IsNot Nothing Then
                    Log.Write(failure, "Download de " & saved.App.GetName())
                    Continue For
                End If
                ' Frequencia 1 stops after the download, leaving the package in Caminho
                ' uninstalled.
                If frequencia = 1 Then Continue For

                ' Only applications whose Update.Start returned True are reported to WarningUs.
                If New Update().Start(saved.App, file) Then updated.Add(saved.App)
            Next
            ' WarningUs is called once per run with all updated applications, and not at all when
            ' none were updated.
            If updated.Count > 0 Then Call New WarningUs().UpdatedApps(updated.ToArray())
        End Sub

        ''' <summary>Runs the installed tasks whose saved hours ("8;14", "1" when none) hold the current hour.</summary>
        Private Sub RunTasks()
            Dim schedules = New TaskSchedulesFileDictionary().LoadDictionary()
            For Each installed In TaskUtilities.LoadInstalledTasks()
                ' A task with no saved hours defaults to "1" and runs only during the 01:00 hour.
                ' "8;14" runs it in the 8 and 14 hours. A part that is not a number makes CInt
                ' throw when Contains runs, which ends RunTasks for the remaining tasks.
                Dim hours = schedules.Try(installed.Item2.FullName, "1").Split(";"c).Select(Function(h) CInt(h))
                If Not hours.Contains(Now.Hour) Then Continue For
                ' The instance is created outside the Try, so a throwing constructor ends RunTasks
                ' instead of being logged under the task's name.
                Dim task = CType(Activator.CreateInstance(installed.Item2), ITaskGalmelio)
                Try
                    task.SetupDataConnections(MSSQL.ConnectionString.GetToBdItem())
                    task.Run()
                Catch ex As Exception
                    Log.Write(ex, "Tarefa " & task.TaskName)
                Finally
                    ' The task is disposed in Finally, so this happens whether Run succeeded or
                    ' threw.
                    task.TryDispose()
                End Try
            Next
        End Sub

        ''' <summary>Calls every saved address with an HTTP GET.</summary>
        Private Sub CallUrls()
            ' Each address is called on its own, the response is discarded, and a failing call is
            ' logged without stopping the others.
            For Each url In TaskUrlsFile.Load()
                Try
                    Using client As New Net.WebClient
                        client.DownloadString(url)
                    End Using
                Catch ex As Exception
                    Log.Write(ex, "Url " & url)
                End Try
            Next
        End Sub

    End Class

End Namespace
