Imports System.IO.Compression
Imports GalmelioMais.Core.Extensions
Imports GalmelioMais.Core.Shared

Namespace Services

    ''' <summary>Installs a downloaded package over an application's folder.</summary>
    Public Class Update

        Public Enum RaiseType
            Info
            Erro
        End Enum

        ''' <summary>
        ''' The Info event is raised before the backup and before the extraction, and the Erro event
        ''' is raised once with the exception message when any step fails.
        ''' </summary>
        Public Event ActionChanged(action As String, raise As RaiseType)

        ''' <summary>
        ''' Backs up the application's database when it has one and SA credentials are saved, then
        ''' extracts the package over the application's folder. False when a step failed.
        ''' </summary>
        Public Function Start(app As AppItem, zip As String) As Boolean
            Try
                ' The target folder is the application's saved path. An application with no saved
                ' path fails here, and the failure is logged and reported through ActionChanged.
                Dim saved = New MyXML.Config.Pathes().LoadAsList().FirstOrDefault(Function(x) x.App = app)
                If saved Is Nothing Then Throw New InvalidOperationException("A aplicação não tem caminho definido.")

                Dim backups As New MSSQL.Backup.Manager
                Dim cnn As String = Nothing
                ' The backup runs only when a connection string exists for the application and an
                ' SA user is saved. A backup that throws lands in the Catch, so nothing is
                ' extracted.
                If MSSQL.ConnectionString.GetToAppItem().TryGetValue(app, cnn) AndAlso backups.GetSACredencials().User <> "" Then
                    RaiseEvent ActionChanged("A fazer cópia de segurança da base de dados", RaiseType.Info)
                    backups.BackupDatabase(cnn)
                End If

                RaiseEvent ActionChanged("A instalar a nova versão", RaiseType.Info)
                ' The archive is read entry by entry, so an error midway leaves the entries
                ' already written in place.
                Using archive = ZipFile.OpenRead(zip)
                    For Each entry In archive.Entries
                        Dim dest = IO.Path.Combine(saved.AppPath, entry.FullName)
                        ' An entry with an empty Name is a folder, such as "bin/", and is only
                        ' created. A file entry gets its parent folder created first and then
                        ' overwrites any existing file.
                        If entry.Name = "" Then
                            IO.Directory.CreateDirectory(dest)
                        Else
                            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(dest))
                            entry.ExtractToFile(dest, True)
                        End If
                    Next
                End Using
                Return True
            Catch ex As Exception
                Log.Write(ex, "Atualizar " & app.GetName())
                ' Erro events carry the exception's message, and the method returns False.
                RaiseEvent ActionChanged(ex.Message, RaiseType.Erro)
                Return False
            End Try
        End Function

    End Class

    ''' <summary>Tells the update server which applications this school has updated.</summary>
    Public Class WarningUs

        Public Sub UpdatedApps(apps As AppItem())
            Try
                Dim escola = New MyXML.Config.Escola().Load()
                ' The form posts the school's NIF, its name and the updated applications' names
                ' joined by ";".
                Dim fields As New Specialized.NameValueCollection From {
                    {"nif", escola.NIF},
                    {"escola", escola.Nome},
                    {"apps", String.Join(";", apps.Select(Function(a) a.GetName()))}
                }
                Using client As New Net.WebClient
                    ' The address is the server root followed by "updated". When no server is set,
                    ' GetURLRootFolder returns "" and the upload throws, which is caught and
                    ' logged.
                    client.UploadValues(New WebFileDownloader().GetURLRootFolder("updated"), fields)
                End Using
            Catch ex As Exception
                Log.Write(ex, "WarningUs")
            End Try
        End Sub

    End Class

End Namespace
