' Stand-in for an installed school application's main DLL (bin/GalmelioAlunos.dll), with one
' periodic task: it appends a line (time, number of connections) to task.log in the app's folder.
Imports GalmelioMais.Core.Shared

Public Class LinhaTask
    Implements ITaskGalmelio

    Private _connections As Dictionary(Of BdItem, String)

    Public ReadOnly Property Application As AppItem Implements ITaskGalmelio.Application
        Get
            Return AppItem.GalmelioAlunos
        End Get
    End Property

    Public ReadOnly Property TaskName As String Implements ITaskGalmelio.TaskName
        Get
            Return "Registo de linha"
        End Get
    End Property

    Public Sub SetupDataConnections(connections As Dictionary(Of BdItem, String)) Implements ITaskGalmelio.SetupDataConnections
        _connections = connections
    End Sub

    Public Sub Run() Implements ITaskGalmelio.Run
        Dim folder = IO.Path.GetDirectoryName(IO.Path.GetDirectoryName(GetType(LinhaTask).Assembly.Location))
        IO.File.AppendAllText(IO.Path.Combine(folder, "task.log"), Now.ToString("s") & " " & _connections.Count & Environment.NewLine)
    End Sub

End Class
