Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Xml.Linq
Imports GalmelioMais.Core.Shared

Namespace Services.MSSQL

    ''' <summary>The connection strings of the saved applications' Web.config files.</summary>
    Public Class ConnectionString

        ''' <summary>Each saved app's own database: its connection string named "Galmelio".</summary>
        Public Shared Function GetToAppItem() As Dictionary(Of AppItem, String)
            ' The assignment overwrites, so when two saved entries share an App, the later one
            ' wins. An app whose Web.config is unreadable or lacks "Galmelio" gets no key, and
            ' indexing it throws.
            Dim result As New Dictionary(Of AppItem, String)
            For Each saved In New MyXML.Config.Pathes().LoadAsList()
                ' FirstOrDefault on KeyValuePair gives a default pair whose Value is Nothing when
                ' no name matches. The check below relies on that.
                Dim cnn = FromWebConfig(saved.AppPath).FirstOrDefault(Function(x) x.Key = BdItem.Galmelio.ToString())
                If cnn.Value IsNot Nothing Then result(saved.App) = cnn.Value
            Next
            Return result
        End Function

        ''' <summary>For each BdItem, the first saved app's connection string of that name.</summary>
        Public Shared Function GetToBdItem() As Dictionary(Of BdItem, String)
            ' Names that are not BdItem members are skipped. Unlike GetToAppItem, the ContainsKey
            ' check makes the first saved app's string win.
            Dim result As New Dictionary(Of BdItem, String)
            For Each cnn In All()
                Dim bd As BdItem
                If [Enum].TryParse(cnn.Key, bd) AndAlso Not result.ContainsKey(bd) Then result(bd) = cnn.Value
            Next
            Return result
        End Function

        ''' <summary>Every (name, connection string) of every saved app.</summary>
        Public Shared Function All() As List(Of KeyValuePair(Of String, String))
            ' Order follows the saved paths, then each Web.config's own order. Duplicates are
            ' kept, and an unreadable Web.config contributes nothing.
            Return New MyXML.Config.Pathes().LoadAsList().SelectMany(Function(x) FromWebConfig(x.AppPath)).ToList()
        End Function

        Public Shared Function GetServerNameWithInstance(connection As String) As String
            ' DataSource keeps the instance or port as written, e.g. "SRV\SQLEXPRESS" or
            ' "SRV,1433".
            Return New SqlConnectionStringBuilder(connection).DataSource
        End Function

        ''' <summary>True when the master database of server opens with these credentials.</summary>
        Public Shared Function TrySetMasterCnn(server As String, user As String, pass As String) As Boolean
            ' The connection is opened and disposed at once. Nothing is kept, and the Boolean only
            ' reports whether the login succeeded. A failure is logged.
            Try
                Using cnn As New SqlConnection(Master(server, user, pass))
                    cnn.Open()
                End Using
                Return True
            Catch ex As Exception
                Log.Write(ex, "Ligação a " & server)
                Return False
            End Try
        End Function

        Public Shared Function Master(server As String, user As String, pass As String) As String
            ' This builds a SQL login to master with a 5-second connect timeout, so an unreachable
            ' server fails quickly.
            Return New SqlConnectionStringBuilder With {.DataSource = server, .InitialCatalog = "master", .UserID = user, .Password = pass, .ConnectTimeout = 5}.ConnectionString
        End Function

        ''' <summary>
        ''' Reads each add element under the root's connectionStrings. A missing name or
        ''' connectionString attribute leaves Nothing in the pair. Any load error is logged and
        ''' gives an empty list.
        ''' </summary>
        Private Shared Function FromWebConfig(appPath As String) As IEnumerable(Of KeyValuePair(Of String, String))
            Try
                Dim doc = XDocument.Load(IO.Path.Combine(appPath, "Web.config"))
                Return (From add In doc.Root.Elements("connectionStrings").Elements("add")
                        Select New KeyValuePair(Of String, String)(add.@name, add.@connectionString)).ToList()
            Catch ex As Exception
                Log.Write(ex, "Web.config de " & appPath)
                Return New List(Of KeyValuePair(Of String, String))
            End Try
        End Function

    End Class

End Namespace

Namespace Services.MSSQL.DTO.UNC
    Public Class Credencial
        Public Property Domain As String = ""
        Public Property User As String = ""
        Public Property Pass As String = ""
    End Class
End Namespace

Namespace Services.MSSQL.DTO.SA
    Public Class SQLSA
        Public Property User As String = ""
        Public Property Pass As String = ""
    End Class
End Namespace

Namespace Services.MSSQL.DTO.SCHEDULE
    Public Class ItemBD
        Public Property BDName As String = ""
        ''' <summary>Days between backups; 0 backs up only on application updates.</summary>
        Public Property DaysInterval As Integer
        ''' <summary>
        ''' LastBackup holds Date.MinValue for a database never backed up; that is what an empty
        ''' Last attribute reads back as.
        ''' </summary>
        Public Property LastBackup As Date
    End Class

    Public Class Backup
        ''' <summary>
        ''' RunScheduled compares Hour with Now.Hour. With the default of 3, backups happen only
        ''' during runs between 03:00 and 03:59.
        ''' </summary>
        Public Property Hour As Integer = 3
        Public Property BDs As New List(Of ItemBD)
    End Class
End Namespace

Namespace Services.MSSQL.Backup

    Public Interface I
        Function GetBackupPath() As String
        Function GetUNCPath() As String
        Function GetUNCCredencials() As DTO.UNC.Credencial
        Sub SetUNCCredencials(domain As String, user As String, pass As String)
        Function GetSACredencials() As DTO.SA.SQLSA
        Sub SetSACredencials(user As String, pass As String)
        Function GetScheduleBDsToBackup() As DTO.SCHEDULE.Backup
        Sub SetScheduleBdsToBackup(schedule As DTO.SCHEDULE.Backup)
    End Interface

    ''' <summary>
    ''' Backup settings (backups.xml beside the executable, passwords protected as the scheduled
    ''' task's credentials are) and the backups themselves.
    ''' </summary>
    Public Class Manager
        Implements I

        Private Shared ReadOnly Property FilePath As String
            Get
                Return C.Config.AppPath() & "backups.xml"
            End Get
        End Property

        ''' <summary>
        ''' When the file is missing, this returns an empty Backups root in memory. Nothing is
        ''' written until SetSection runs.
        ''' </summary>
        Private Function Doc() As XDocument
            If IO.File.Exists(FilePath) Then Return XDocument.Load(FilePath)
            Return New XDocument(New XElement("Backups"))
        End Function

        ''' <summary>
        ''' The file is re-read before each write and only the element with this section's name is
        ''' replaced or appended, so the other sections survive.
        ''' </summary>
        Private Sub SetSection(section As XElement)
            Dim d = Doc()
            Dim old = d.Root.Element(section.Name)
            If old Is Nothing Then d.Root.Add(section) Else old.ReplaceWith(section)
            d.Save(FilePath)
        End Sub

        ''' <summary>
        ''' LocalMachine scope ties the base64 blob to this computer rather than to one user
        ''' account. An empty password is stored as "".
        ''' </summary>
        Private Shared Function Protect(text As String) As String
            If text = "" Then Return ""
            Return Convert.ToBase64String(ProtectedData.Protect(System.Text.Encoding.Unicode.GetBytes(text), Nothing, DataProtectionScope.LocalMachine))
        End Function

        ''' <summary>
        ''' A missing or empty attribute gives "". A blob that cannot be unprotected throws, and the
        ''' exception reaches the getter's caller.
        ''' </summary>
        Private Shared Function Unprotect(text As String) As String
            If String.IsNullOrEmpty(text) Then Return ""
            Return System.Text.Encoding.Unicode.GetString(ProtectedData.Unprotect(Convert.FromBase64String(text), Nothing, DataProtectionScope.LocalMachine))
        End Function

        ''' <summary>SQL Server's default backup folder, read with the SA credentials; "" when unknown.</summary>
        Public Function GetBackupPath() As String Implements I.GetBackupPath
            ' Without a saved SA user, nothing is queried. Otherwise each non-blank BdItem
            ' connection's server is tried in turn, and the first non-empty path wins. A failure
            ' is logged and the next server is tried.
            Dim sa = GetSACredencials()
            If sa.User = "" Then Return ""
            For Each cnn In ConnectionString.GetToBdItem().Values.Where(Function(x) Not String.IsNullOrWhiteSpace(x))
                Try
                    Dim master = ConnectionString.Master(ConnectionString.GetServerNameWithInstance(cnn), sa.User, sa.Pass)
                    ' When the server property is NULL, ToString of DBNull gives "", so the loop
                    ' moves on to the next server.
                    Dim dt = SQL.Q(master, "select cast(serverproperty('InstanceDefaultBackupPath') as nvarchar(4000)) as BackupPath")
                    Dim path = dt.Rows(0)("BackupPath").ToString()
                    If path <> "" Then Return path
                Catch ex As Exception
                    Log.Write(ex, "Pasta de cópias de segurança")
                End Try
            Next
            Return ""
        End Function

        ''' <summary>The backup folder as the server's administrative share, e.g. \\SERVER\D$\Backup.</summary>
        Public Function GetUNCPath() As String Implements I.GetUNCPath
            Dim local = GetBackupPath()
            Dim cnn = ConnectionString.GetToBdItem().Values.FirstOrDefault()
            If local = "" OrElse cnn Is Nothing Then Return ""
            ' The host is the data source before any instance or port. For example,
            ' "SRV\SQLEXPRESS" with local "D:\Backup" gives "\\SRV\D$\Backup".
            Dim host = ConnectionString.GetServerNameWithInstance(cnn).Split("\"c, ","c)(0)
            Return "\\" & host & "\" & local.Replace(":", "$")
        End Function

        Public Function GetUNCCredencials() As DTO.UNC.Credencial Implements I.GetUNCCredencials
            ' When there is no UNC section, every field of the returned credential is "".
            Dim el = Doc().Root.Element("UNC")
            If el Is Nothing Then Return New DTO.UNC.Credencial
            Return New DTO.UNC.Credencial With {.Domain = el.@Domain, .User = el.@User, .Pass = Unprotect(el.@Pass)}
        End Function

        Public Sub SetUNCCredencials(domain As String, user As String, pass As String) Implements I.SetUNCCredencials
            ' Only the password is protected. Domain and user are stored as plain attributes.
            SetSection(<UNC Domain=<%= domain %> User=<%= user %> Pass=<%= Protect(pass) %>/>)
        End Sub

        Public Function GetSACredencials() As DTO.SA.SQLSA Implements I.GetSACredencials
            Dim el = Doc().Root.Element("SA")
            If el Is Nothing Then Return New DTO.SA.SQLSA
            Return New DTO.SA.SQLSA With {.User = el.@User, .Pass = Unprotect(el.@Pass)}
        End Function

        Public Sub SetSACredencials(user As String, pass As String) Implements I.SetSACredencials
            SetSection(<SA User=<%= user %> Pass=<%= Protect(pass) %>/>)
        End Sub

        ''' <summary>Every database named in the saved apps' connection strings, with its saved interval.</summary>
        Public Function GetScheduleBDsToBackup() As DTO.SCHEDULE.Backup Implements I.GetScheduleBDsToBackup
            Dim el = Doc().Root.Element("Schedule")
            Dim result As New DTO.SCHEDULE.Backup
            ' Hour stays at the default of 3 when there is no Schedule section.
            If el IsNot Nothing Then result.Hour = CInt(el.@Hour)
            ' The database list comes from the current connection strings, not from the file. A
            ' saved BD no longer named anywhere is dropped. A new database appears with 0 days and
            ' Date.MinValue as its last backup.
            Dim names = ConnectionString.All().Select(Function(x) New SqlConnectionStringBuilder(x.Value).InitialCatalog).Distinct()
            For Each name In names
                Dim savedBd = If(el Is Nothing, Nothing, el.Elements("BD").FirstOrDefault(Function(x) x.@Name = name))
                result.BDs.Add(New DTO.SCHEDULE.ItemBD With {
                    .BDName = name,
                    .DaysInterval = If(savedBd Is Nothing, 0, CInt(savedBd.@Days)),
                    .LastBackup = If(savedBd Is Nothing OrElse savedBd.@Last = "", Date.MinValue, Date.Parse(savedBd.@Last, Globalization.CultureInfo.InvariantCulture))
                })
            Next
            Return result
        End Function

        Public Sub SetScheduleBdsToBackup(schedule As DTO.SCHEDULE.Backup) Implements I.SetScheduleBdsToBackup
            ' The whole Schedule section is rewritten. A LastBackup of Date.MinValue is written as
            ' "", so it reads back as never backed up.
            SetSection(<Schedule Hour=<%= schedule.Hour %>>
                           <%= From bd In schedule.BDs Select <BD Name=<%= bd.BDName %> Days=<%= bd.DaysInterval %> Last=<%= If(bd.LastBackup = Date.MinValue, "", bd.LastBackup.ToString("s")) %>/> %>
                       </Schedule>)
        End Sub

        ''' <summary>Backs up the connection string's database into the backup folder with the SA credentials.</summary>
        Public Sub BackupDatabase(connection As String)
            Dim sa = GetSACredencials()
            Dim builder As New SqlConnectionStringBuilder(connection)
            Dim folder = GetBackupPath()
            If folder = "" Then Throw New InvalidOperationException("A pasta de cópias de segurança do SQL Server é desconhecida.")
            ' The file name is the catalog name, an underscore and a yyyyMMddHHmmss timestamp.
            ' Trimming trailing backslashes leaves exactly one separator before it.
            Dim file = folder.TrimEnd("\"c) & "\" & builder.InitialCatalog & "_" & Now.ToString("yyyyMMddHHmmss") & ".bak"
            ' The database name and file path go in as parameters. The statement runs against
            ' master on the connection's own server with the SA credentials, so the path refers to
            ' that server's disk.
            SQL.X(ConnectionString.Master(builder.DataSource, sa.User, sa.Pass), "backup database @bd to disk = @file",
                  {New SqlParameter("@bd", builder.InitialCatalog), New SqlParameter("@file", file)})
        End Sub

        ''' <summary>At the saved hour, backs up each database whose interval has passed since its last backup.</summary>
        Public Sub RunScheduled()
            Dim schedule = GetScheduleBDsToBackup()
            ' Nothing happens unless the current hour equals the saved hour.
            If schedule.Hour <> Now.Hour Then Return
            ' Each catalog name maps to the first connection string that names it.
            Dim byName = ConnectionString.All().GroupBy(Function(x) New SqlConnectionStringBuilder(x.Value).InitialCatalog).ToDictionary(Function(g) g.Key, Function(g) g.First().Value)
            ' Databases with 0 days are never picked here. A LastBackup of Date.MinValue makes any
            ' positive interval due. For example, 7 days with the last backup 7 days ago is due.
            For Each bd In schedule.BDs.Where(Function(x) x.DaysInterval > 0 AndAlso x.LastBackup.AddDays(x.DaysInterval) <= Now)
                Try
                    BackupDatabase(byName(bd.BDName))
                    ' LastBackup changes only after a successful backup, so a failed database is
                    ' tried again on a later run at the saved hour.
                    bd.LastBackup = Now
                Catch ex As Exception
                    Log.Write(ex, "Cópia de segurança de " & bd.BDName)
                End Try
            Next
            ' The schedule is saved even when no backup ran, so the file takes the current
            ' database list.
            SetScheduleBdsToBackup(schedule)
        End Sub

    End Class

End Namespace
