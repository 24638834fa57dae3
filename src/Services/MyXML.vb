Imports System.Xml.Linq
Imports GalmelioMais.Core.Shared
Imports GalmelioMais.Core.Extensions

Namespace Services

    ''' <summary>Who started the self-updater, as recorded in the state file.</summary>
    Public Enum AutoUpdaterCalled
        Started
        Manual
    End Enum

End Namespace

Namespace Services.MyXML

    ''' <summary>The updater's manifest on the update server (updater/updater.xml).</summary>
    Public Class WebUpdater

        Public Property CanRead As Boolean
        Public Property Assembly As String = ""
        Public Property Beta As Boolean

        Public Function Load() As WebUpdater
            Dim result As New WebUpdater
            Dim doc = Fetch(New WebFileDownloader().GetURLUpdaterFolder("updater.xml"))
            If doc Is Nothing Then Return result
            result.CanRead = True
            result.Assembly = CStr(doc.Root.Element("Assembly"))
            result.Beta = CStr(doc.Root.Element("Beta")) = "true"
            Return result
        End Function

        ''' <summary>The XML at url, or Nothing when it cannot be had.</summary>
        Friend Shared Function Fetch(url As String) As XDocument
            If url = "" Then Return Nothing
            Try
                Using client As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
                    Return XDocument.Parse(client.DownloadString(url))
                End Using
            Catch ex As Exception
                Log.Write(ex, url)
                Return Nothing
            End Try
        End Function

    End Class

    ''' <summary>An application's manifest on the update server (&lt;app&gt;/version.xml).</summary>
    Public Class Web

        ''' <summary>The application's newest version; empty values when the manifest cannot be read.</summary>
        Public Shared Function Load(app As AppItem) As WebVersion
            Dim result As New WebVersion
            Dim doc = WebUpdater.Fetch(New WebFileDownloader().GetURLRootFolder(app.GetName() & "/version.xml"))
            If doc Is Nothing Then Return result
            result.Assembly = If(CStr(doc.Root.Element("Assembly")), "")
            result.Day = If(CStr(doc.Root.Element("Day")), "")
            result.File = If(CStr(doc.Root.Element("File")), "")
            result.Log = If(CStr(doc.Root.Element("Log")), "")
            Return result
        End Function

    End Class

    Public Class WebVersion
        Public Property Assembly As String = ""
        Public Property Day As String = ""
        ''' <summary>The package's file name, in the application's folder on the server.</summary>
        Public Property File As String = ""
        ''' <summary>The address of the application's change log.</summary>
        Public Property Log As String = ""
    End Class

    ''' <summary>appstate.xml beside the executable, which the self-updater reads.</summary>
    Public Class AppStateHelper

        Private Shared ReadOnly Property StatePath As String
            Get
                Return C.Config.AppPath() & "appstate.xml"
            End Get
        End Property

        Public Shared Sub SetIsBeenUpdated(calledBy As AutoUpdaterCalled)
            SetValue("IsBeenUpdated", calledBy.ToString())
        End Sub

        Public Shared Sub ResetFailedUpdateCount()
            SetValue("FailedUpdateCount", "0")
        End Sub

        Private Shared Sub SetValue(name As String, value As String)
            Try
                Dim doc = If(IO.File.Exists(StatePath), XDocument.Load(StatePath), New XDocument(New XElement("AppState")))
                doc.Root.SetElementValue(name, value)
                doc.Save(StatePath)
            Catch ex As Exception
                Services.Log.Write(ex, "AppStateHelper")
            End Try
        End Sub

    End Class

End Namespace
