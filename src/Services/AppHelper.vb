Imports GalmelioMais.Core
Imports GalmelioMais.Core.Extensions
Imports GalmelioMais.Core.Shared

Namespace Services

    ''' <summary>Where an installed application keeps its files.</summary>
    Public Class AppManifest

        ''' <summary>
        ''' AppInfo holds only the main file path that Get computes.
        ''' </summary>
        Public Class AppInfo
            ''' <summary>bin/&lt;app name&gt;.dll under the application's folder; its version is the app's.</summary>
            Public Property MainFile As String
        End Class

        Public Property App As AppInfo

        ''' <summary>
        ''' Get does not check that the file exists. For example, path "C:\Apps\X" and an app whose
        ''' GetName gives "Alunos" yield "C:\Apps\X\bin\Alunos.dll".
        ''' </summary>
        Public Shared Function [Get](app As AppItem, path As String) As AppManifest
            Return New AppManifest With {.App = New AppInfo With {.MainFile = IO.Path.Combine(path, "bin", app.GetName() & ".dll")}}
        End Function

    End Class

    ''' <summary>The version recorded in an application's database.</summary>
    Public Class Version

        ''' <summary>
        ''' Version keeps "n\a", and CreatedOn keeps "", when the query fails or D_Versao has no
        ''' rows.
        ''' </summary>
        Public Property Version As String = "n\a"
        Public Property CreatedOn As String = ""

        Public Shared Function GetVersion(app As AppItem) As Version
            Dim result As New Version
            Try
                ' The dictionary indexer throws when the app has no saved path or no "Galmelio"
                ' connection string. That exception is caught and logged like a database error,
                ' and the defaults are returned.
                Dim cnn = MSSQL.ConnectionString.GetToAppItem()(app)
                Dim dt = SQL.Q(cnn, "select top 1 Versao, DataCriacao from D_Versao order by DataCriacao desc")
                If dt.Rows.Count > 0 Then
                    result.Version = dt.Rows(0)("Versao").ToString()
                    result.CreatedOn = dt.Rows(0)("DataCriacao").ToString()
                End If
            Catch ex As Exception
                Log.Write(ex, "Versão da base de dados de " & app.GetName())
            End Try
            Return result
        End Function

    End Class

    Public Class AppHelper

        ''' <summary>Whether an application may be downloaded now, and why not.</summary>
        Public Class Policy

            Private Const FIRST_INSTALL_FILES As Integer = 10

            Private ReadOnly _app As AppItem
            Private ReadOnly _path As String

            ''' <summary>
            ''' _path is "" when no saved entry matches the app. The first matching entry is used.
            ''' </summary>
            Public Sub New(app As AppItem)
                _app = app
                Dim saved = New MyXML.Config.Pathes().LoadAsList().FirstOrDefault(Function(x) x.App = app)
                _path = If(saved Is Nothing, "", saved.AppPath)
            End Sub

            ''' <summary>
            ''' Only CanBeTransferedForOkLicence sets these two properties, so they stay "" until it
            ''' has run.
            ''' </summary>
            Public ReadOnly Property KOLicenceReason As String = ""
            Public ReadOnly Property LicenseWebStatus As String = ""

            Private _web As MyXML.WebVersion

            ''' <summary>The application's manifest on the update server, fetched once for both rules.</summary>
            Private ReadOnly Property Web As MyXML.WebVersion
                Get
                    ' The manifest is fetched once per Policy. An unreadable manifest still yields
                    ' a WebVersion with empty values, and that result is cached too, so the fetch
                    ' is not retried.
                    If _web Is Nothing Then _web = MyXML.Web.Load(_app)
                    Return _web
                End Get
            End Property

            Private ReadOnly Property MainFile As String
                Get
                    Return AppManifest.Get(_app, _path).App.MainFile
                End Get
            End Property

            ''' <summary>The server has a version above the installed main file's.</summary>
            Public Function CanBeTransferedForOlderVersionInstalled() As Boolean
                ' When the main file is missing, the server version is compared with an empty
                ' version string.
                Dim local = If(IO.File.Exists(MainFile), FileVersionInfo.GetVersionInfo(MainFile).FileVersion, "")
                Return Global.Utils.GetVersion(Web.Assembly) > Global.Utils.GetVersion(local)
            End Function

            ''' <summary>A first install: the server has a package and the folder holds fewer than 10 files.</summary>
            Public Function CanBeTransferedForLowNumberOfFiles() As Boolean
                ' If the server names no package, including when its manifest could not be read,
                ' this returns False before the folder is examined. A folder that does not exist
                ' counts as a first install.
                If Web.File = "" Then Return False
                If Not IO.Directory.Exists(_path) Then Return True
                ' Files in all subfolders are counted. For example, 9 files gives True and 10
                ' gives False.
                Return IO.Directory.GetFiles(_path, "*", IO.SearchOption.AllDirectories).Length < FIRST_INSTALL_FILES
            End Function

            ''' <summary>True when a licence in the application's database is valid.</summary>
            Public Function CanBeTransferedForOkLicence() As Boolean
                ' One Valid licence row is enough. Otherwise the status is the first row's state,
                ' and the reason separates "no rows" from "invalid rows". Any exception, including
                ' a missing connection string for the app, gives the "could not verify" reason.
                Try
                    Dim cnn = MSSQL.ConnectionString.GetToAppItem()(_app)
                    Dim states = (From r As DataRow In SQL.Q(cnn, "select Licenca from D_LicencaWeb").Rows
                                  Select New LicenseWeb(r("Licenca").ToString()).LicenseState).ToList()
                    If states.Contains(LicenseWeb.State.Valid) Then
                        _LicenseWebStatus = LicenseWeb.State.Valid.ToString()
                        _KOLicenceReason = ""
                        Return True
                    End If
                    _LicenseWebStatus = If(states.Count = 0, "", states.First().ToString())
                    _KOLicenceReason = If(states.Count = 0, "Sem licença.", "Licença inválida.")
                Catch ex As Exception
                    Log.Write(ex, "Licença de " & _app.GetName())
                    _LicenseWebStatus = ""
                    _KOLicenceReason = "Não foi possível verificar a licença."
                End Try
                Return False
            End Function

            ''' <summary>The installed main file's major version; "" when it is missing.</summary>
            Public Function GetLocalMajorVersion() As String
                If Not IO.File.Exists(MainFile) Then Return ""
                Return FileVersionInfo.GetVersionInfo(MainFile).FileMajorPart.ToString()
            End Function

        End Class

    End Class

End Namespace
