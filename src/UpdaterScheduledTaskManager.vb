' Registers a Windows Task Scheduler task that runs this executable every hour with a silent flag
' and a version flag, and recognises runs started by it. Registration first tries stored
' credentials, then prompts an administrator for the current account's password; after either
' succeeds, an installed service instance is uninstalled. The logon and password live in a file
' beside the executable, encrypted with machine-scope DPAPI. A task counts as registered only when
' the file is readable and the task exists, is enabled and carries ThisVersion.
Imports System.Security.Cryptography
Imports Microsoft.Win32.TaskScheduler

Friend Class UpdaterScheduledTaskManager

    ''' <summary>
    ''' Written between the fields of the credentials file; TryLoadCredentials depends on this
    ''' layout to find the login and password.
    ''' </summary>
    Private Const obfusker = "tad.ksatreludehcs"
    Private Const credsFile = "schedulertask.dat"
    Private Const LM = DataProtectionScope.LocalMachine
    Private Shared ReadOnly ThisVersion As New Version(2017, 1)
    Private Shared ReadOnly SilentArg As String = "-silent"
    ''' <summary>
    ''' Gives "-2017.1"; IsTaskCall and the task definition both rely on it, so changing ThisVersion
    ''' makes existing tasks count as unregistered.
    ''' </summary>
    Private Shared ReadOnly ThisVersionArg As String = "-" & ThisVersion.ToString
    Private Shared ReadOnly ThisExePath As String = New Uri(Reflection.Assembly.GetExecutingAssembly().CodeBase).LocalPath.ToLower
    Private Shared ReadOnly ThisFolder As String = IO.Path.GetDirectoryName(ThisExePath)
    ''' <summary>
    ''' The name includes a hash of the executable path, so copies installed in different folders
    ''' get separate tasks.
    ''' </summary>
    Private Shared ReadOnly TASK_NAME As String = "Galmelio +AZ update trigger " & ThisExePath.GetHashCode.ToString
    ''' <summary>
    ''' Left as Nothing, so DPAPI gets no extra entropy; encrypting and decrypting must pass the
    ''' same value.
    ''' </summary>
    Private Shared Entropy As Byte() = Nothing
    '########################################################################################################################################
    '########################################################################################################################################
    '#######################################SCHEDULEDTASK###############################################################
    '########################################################################################################################################
    '########################################################################################################################################
    ''' <summary>
    ''' Tenta criar a tarefa de agendamento que despoleta este programa diariamente. Comporta tentativas de criação silenciosas (com credênciais
    ''' previamente fornecidas) ou interativas (com prompt de credenciais se este tivesse acesso a um utilizador que entende da matéria).
    ''' </summary>
    Friend Shared Sub EnsureTaskIsRegistered()
        ' Hosted installs and systems whose OS name contains "2003" never get the task.
        If Services.C.Config.HostedByGalmelio Then Return
        If My.Computer.Info.OSFullName.Contains("2003") Then Return
        If TaskIsRegistered() Then Return
        ' Prompting happens only when silent registration has no stored password or fails.
        If TrySilentRegisterTask() Then Return
        TryInteractiveRegisterTask()
    End Sub
    ''' <summary>
    ''' A run counts as started by the task only with both flags present and, unless hosted, the
    ''' task still registered.
    ''' </summary>
    Friend Shared Function IsTaskCall() As Boolean
        Dim cmnd = Environment.GetCommandLineArgs
        If Not cmnd.Contains(SilentArg) Then Return False
        If Not cmnd.Contains(ThisVersionArg) Then Return False
        If Services.C.Config.HostedByGalmelio Then Return True
        Return TaskIsRegistered()
    End Function
    Friend Shared Function TaskIsRegistered() As Boolean
        If Services.C.Config.HostedByGalmelio Then Return True

        ' A missing or unreadable credentials file counts as unregistered whatever the scheduler
        ' holds, so EnsureTaskIsRegistered goes on to recreate the task.
        If TryLoadCredentials.First = "" Then Return False

        Using ts As New TaskService
            Using afound = ts.FindTask(TASK_NAME, True)
                If afound Is Nothing Then Return False
                If Not afound.Enabled Then Return False
                ' A task from another version counts as absent, so EnsureTaskIsRegistered replaces
                ' it.
                Return afound.Definition.RegistrationInfo.Version.Equals(ThisVersion)
            End Using
        End Using
    End Function

    Private Shared Function CurrentUserIsAdministrator() As Boolean
        Dim identity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
        Dim principal As System.Security.Principal.WindowsPrincipal = New System.Security.Principal.WindowsPrincipal(identity)
        Return principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>
    ''' Tenta obter as "credenciais" previamente fornecidas e assim auto-registar task para ter o porgrama a ser 
    ''' executado diariamente.
    ''' </summary>
    Private Shared Function TrySilentRegisterTask() As Boolean
        Dim login As String, password As String
        Dim creds = TryLoadCredentials()
        login = creds(0)
        password = creds(1)
        ' Only the password is checked; an empty one means nothing usable was stored.
        If password = "" Then Return False
        Try
            CreateTask(login, password)

            If Services.Instance.Installed Then
                Services.Instance.Uninstall(Nothing)
            End If

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tenta obter credenciais interativamente a partir do utilizador para criar a task de agendamento actualizadora.
    ''' Só consegue fazê-lo se o utilizador for administrador e tiver a pass dele.
    ''' </summary>
    Private Shared Sub TryInteractiveRegisterTask()
        Dim cmnd = Environment.GetCommandLineArgs
        ' Scheduled runs carry the silent flag and must not stop at a prompt.
        If cmnd.Contains(SilentArg) Then Return '#Disable prompting when autorunning
        If Not CurrentUserIsAdministrator() Then
            MsgBox("A tarefa que despoleta atualizações automáticas não está instalada." & vbNewLine &
                   "Ela pode ser usada como substituto do serviço Windows deste programa, libertando assim recursos." & vbNewLine &
                   "Para que ela seja criada necessita de executar este programa como administrador e ter a senha dele a postos.")
            Return
        End If

        Dim login = Security.Principal.WindowsIdentity.GetCurrent().Name
        Dim password = InputBox("A tarefa que despoleta atualizações automáticas não está instalada." & vbNewLine &
               "Ela pode ser usada como substituto do serviço Windows deste programa, libertando assim recursos." & vbNewLine &
               "Para que ela seja criada introduza a senha de " & login & "." & vbNewLine &
               "Escolha cancelar se não quiser instalar a tarefa.", "Credenciais")
        Try
            CreateTask(login, password)
            ' Credentials are saved only after CreateTask succeeds, so a password the registration
            ' rejected is not stored; any failure is swallowed.
            SaveCredentials(login, password)

            If Services.Instance.Installed Then
                Services.Instance.Uninstall(Nothing)
            End If
        Catch
        End Try
    End Sub

    Private Shared Sub CreateTask(principal As String, password As String)
        ' For example "-silent -2017.1", the flags IsTaskCall looks for.
        Dim arguments = String.Join(" ", SilentArg, ThisVersionArg)
        Using ts As New TaskService
            Using afound = ts.FindTask(TASK_NAME, True)
                Using td = ts.NewTask
                    Using trg = Trigger.CreateTrigger(TaskTriggerType.Time)
                        Using actn = New ExecAction(ThisExePath, arguments, ThisFolder)
                            td.RegistrationInfo.Author = principal & " para Galmelio +AZ"
                            td.RegistrationInfo.Date = Now
                            td.RegistrationInfo.Version = ThisVersion
                            td.Principal.RunLevel = TaskRunLevel.Highest
                            td.Settings.WakeToRun = True
                            td.Settings.Enabled = True
                            ' A new run is skipped while one is still going.
                            td.Settings.MultipleInstances = TaskInstancesPolicy.IgnoreNew

                            ' The task repeats every hour, starting one minute from now.
                            trg.Repetition.Interval = TimeSpan.FromHours(1)
                            trg.StartBoundary = Now.AddMinutes(1)

                            If afound IsNot Nothing Then
                                ' When the task already exists, its first trigger's start time is
                                ' kept, so re-registering does not shift the schedule.
                                trg.StartBoundary = afound.Definition.Triggers(0).StartBoundary
                            End If
                            td.Triggers.Add(trg)
                            td.Actions.Add(actn)
                            ' The old task is deleted first (False tolerates its absence), then
                            ' the definition is registered to run as the given account with its
                            ' password.
                            ts.RootFolder.DeleteTask(TASK_NAME, False)
                            ts.RootFolder.RegisterTaskDefinition(TASK_NAME, td, TaskCreation.CreateOrUpdate, principal, password, TaskLogonType.Password, Nothing)
                        End Using
                    End Using
                End Using
            End Using
        End Using
    End Sub

    Private Shared Function TryLoadCredentials() As String()
        Dim logincred(1) As String
        logincred(0) = ""
        logincred(1) = ""
        Try
            ' Reads from the application path, where SaveCredentials writes.
            Dim b64text = IO.File.ReadAllText(Services.C.Config.AppPath() & credsFile)
            Dim loginpasstext = DecryptWithDPAPI(b64text)
            Dim logincreds = loginpasstext.Split(New String() {vbNewLine}, StringSplitOptions.None)
            ' Split parts 0, 2 and 4 hold the marker, part 1 the login and part 3 the password;
            ' any read, decrypt or layout failure returns two empty strings.
            logincred(0) = logincreds(1)
            logincred(1) = logincreds(3)
            Return logincred
        Catch
            Return logincred
        End Try
    End Function

    Private Shared Sub SaveCredentials(login As String, password As String)
        Dim plaintext = String.Join(vbNewLine, obfusker, login, obfusker, password, obfusker)
        Dim cipher = EncryptWithDPAPI(plaintext)
        ' Beside the executable, whatever the current directory, as scheduled runs look there.
        IO.File.WriteAllText(Services.C.Config.AppPath() & credsFile, cipher)
    End Sub

    Private Shared Function EncryptWithDPAPI(text As String) As String
        ' Unicode text is encrypted at machine scope, so it decrypts only on this computer, under
        ' any account, and is stored as Base64.
        Return Convert.ToBase64String(ProtectedData.Protect(System.Text.Encoding.Unicode.GetBytes(text), Entropy, LM))
    End Function

    Private Shared Function DecryptWithDPAPI(text As String) As String
        Return System.Text.Encoding.Unicode.GetString(ProtectedData.Unprotect(Convert.FromBase64String(text), Entropy, LM))
    End Function

End Class
