' Backs the backup-settings screen, and most members pass straight through to the injected
' Backup.I service for the backup path, share credentials, SQL sa credentials and the backup
' schedule. Two methods check input before it is saved. CanAccessTo proves a write-and-read round
' trip on the share, and GetIfSACredencialsAreOK tries the credentials against the configured SQL
' servers. CanAccessTo leaves its failure message in Exception for the caller to read after a
' False result.
Imports System.ComponentModel
Imports System.IO
Imports GalmelioMais.Core
Imports GalmelioMais.Core.Extensions
Imports GalmelioMais.Core.Shared
Imports Services.MSSQL

Public Class MenuCopiasSegurancaVM

    Private _Service As Backup.I
    ''' <summary>
    ''' Message of the last CanAccessTo failure; it is reset to empty on success and untouched by
    ''' the other methods.
    ''' </summary>
    Private _Exception As String
    Public ReadOnly Property Exception As String
        Get
            Return _Exception
        End Get
    End Property

    Sub New(service As Backup.I)
        _Service = service
    End Sub

    Function GetBackupPath() As String
        Return _Service.GetBackupPath
    End Function

    Function GetNetworkData() As DTO.UNC.Credencial
        Return _Service.GetUNCCredencials()
    End Function
    Sub SetNetworkData(domain As String, user As String, pass As String)
        _Service.SetUNCCredencials(domain, user, pass)
    End Sub

    Function CanAccessTo(domain As String, user As String, pass As String) As Boolean
        Try
            Dim lfn = My.Computer.FileSystem.GetTempFileName
            Dim rfn As String = System.IO.Path.GetFileName(lfn)
            Dim rdn = _Service.GetUNCPath

            ' A blank domain is sent as "local", so the share logon always gets a domain value.
            If Trim(domain) = "" Then domain = "local"
            Using fa As New UNCAccessWithCredentials
                If fa.NetUseWithCredentials(rdn, user, domain, pass) Then

                    '#EXPERIMENTAR ESCREVER NO SHARE
                    Dim rfp = "{0}\{1}".FormatWith(rdn, rfn)
                    ' A temp file is copied to the share and back, then both copies are deleted,
                    ' so success means the account can write, read and delete there, not merely
                    ' connect.
                    File.Copy(lfn, rfp, True)
                    System.Threading.Thread.Sleep(2000)
                    File.Copy(rfp, lfn, True)
                    File.Delete(lfn)
                    File.Delete(rfp)
                Else
                    Dim s = "{0}{0}Sugestão:{0}".FormatWith(vbNewLine)
                    Select Case fa.LastError
                        Case 1219 '#Multiple connections to a server or shared resource by the same user, using more than one user name, are not allowed. Disconnect all previous connections to the server or shared resource and try again.
                            s &= "Verifique se o diretório está aberto em algum equipamento com esta sessão."

                        ' Only error 1219 gets a hint; for any other code the suggestion text is
                        ' dropped and just the system message remains.
                        Case Else : s = ""
                    End Select

                    ' The Win32 message for the logon error code becomes the exception text, which
                    ' the catch below stores in Exception.
                    Throw New Exception("Erro:" & vbNewLine & New Win32Exception(fa.LastError).Message & s)
                End If
            End Using
        Catch ex As Exception
            _Exception = ex.Message
            Return False
        End Try
        _Exception = ""
        Return True
    End Function

    Function GetIfSACredencialsAreOK(user As String, pass As String) As Boolean
        '#VERIFY CREDENCIAIS SA
        If user.Trim = "" OrElse pass.Trim = "" Then Return False

        Dim connections = ConnectionString.GetToBdItem()
        ' Blank or missing connection strings are skipped, and Distinct keeps a server shared by
        ' several databases from being tried twice.
        Dim servernames = connections.Values.Where(Function(x)
                                                       If x Is Nothing Then Return False
                                                       If x.Trim = "" Then Return False
                                                       Return True
                                                   End Function).Select(Function(x) ConnectionString.GetServerNameWithInstance(x))

        For Each sn In servernames.Distinct
            ' The first server that accepts the credentials ends the search with True; False means
            ' none accepted them.
            If ConnectionString.TrySetMasterCnn(sn, user, pass) Then Return True
        Next

        Return False
    End Function
    Function GetSACredencials() As DTO.SA.SQLSA
        Return _Service.GetSACredencials()
    End Function
    Sub SetSACredencials(user As String, password As String)
        _Service.SetSACredencials(user, password)
    End Sub

    Function GetScheduleBDsToBackup() As DTO.SCHEDULE.Backup
        Return _Service.GetScheduleBDsToBackup()
    End Function
    Sub SetScheduleBdsToBackup(schedule As DTO.SCHEDULE.Backup)
        _Service.SetScheduleBdsToBackup(schedule)
    End Sub

End Class
