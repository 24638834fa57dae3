Imports System.Net

Namespace Services

    ''' <summary>Fetches files from the update server named in App.config.</summary>
    Public Class WebFileDownloader

        Public Event SizeObtained(size As Long)
        Public Event AmountDownloadedChanged(downloaded As Long)
        Public Event Complete()
        Public Event DownloadFailed(ex As Exception)

        ''' <summary>The address of a file in the server's updater folder; "" when no server is set.</summary>
        Public Function GetURLUpdaterFolder(file As String) As String
            Return GetURLRootFolder("updater/" & file)
        End Function

        ''' <summary>The address of a path under the server's root; "" when no server is set.</summary>
        Public Function GetURLRootFolder(path As String) As String
            If C.Config.UpdateServer = "" Then Return ""
            Return C.Config.UpdateServer & path
        End Function

        ''' <summary>Downloads a file of the updater folder to dest; a failure is logged and gives False.</summary>
        Public Function DownloadByUpdater(file As String, dest As String) As Boolean
            Try
                Dim url = GetURLUpdaterFolder(file)
                If url = "" Then Throw New InvalidOperationException("Não está definido o servidor de atualizações.")
                Using client As New WebClient
                    client.DownloadFile(url, dest)
                End Using
                Return True
            Catch ex As Exception
                Log.Write(ex, "Download de " & file)
                Try
                    IO.File.Delete(dest)
                Catch
                End Try
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Downloads url to dest before it returns, raising SizeObtained, AmountDownloadedChanged as it
        ''' goes, then Complete, or DownloadFailed.
        ''' </summary>
        Public Sub Download(url As String, dest As String)
            Try
                Dim request = WebRequest.Create(url)
                Using response = request.GetResponse(), input = response.GetResponseStream(), output = IO.File.Create(dest)
                    RaiseEvent SizeObtained(response.ContentLength)
                    Dim buffer(8191) As Byte
                    Dim total As Long = 0
                    Dim read = input.Read(buffer, 0, buffer.Length)
                    While read > 0
                        output.Write(buffer, 0, read)
                        total += read
                        RaiseEvent AmountDownloadedChanged(total)
                        read = input.Read(buffer, 0, buffer.Length)
                    End While
                End Using
            Catch ex As Exception
                RaiseEvent DownloadFailed(ex)
                Return
            End Try
            RaiseEvent Complete()
        End Sub

    End Class

End Namespace
