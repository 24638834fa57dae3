Imports System.Reflection
Imports System.Xml.Linq
Imports GalmelioMais.Core.Shared

Namespace Services.MyXML.Config

    ''' <summary>
    ''' One section of configs.xml (root/&lt;class name&gt;); each public property is one element.
    ''' </summary>
    Public MustInherit Class Section(Of T As {Section(Of T), New})

        ''' <summary>"" after a successful Save, else the failure.</summary>
        Public Property Erro As String = ""

        ''' <summary>A new instance filled from the file; properties absent there keep their defaults.</summary>
        Public Function Load() As T
            ' The instance is created before anything is read, so an early return or a caught
            ' exception still gives back an object whose properties all hold their declared
            ' defaults.
            Dim result As New T
            Try
                If Not IO.File.Exists(C.Config.ConfPath) Then Return result
                ' The section is the root's child named after the concrete class, so Configs reads
                ' root/Configs and Escola reads root/Escola. A file that does not parse throws
                ' here and is only logged.
                Dim sec = XDocument.Load(C.Config.ConfPath).Root.Element(GetType(T).Name)
                If sec Is Nothing Then Return result
                For Each p In Fields()
                    Dim el = sec.Element(p.Name)
                    ' Element text is converted to the property's type, so "3" becomes the Integer
                    ' 3 for Horas. A value that does not convert throws and ends the loop.
                    ' Properties set before it keep the file's values, and those after it keep
                    ' their defaults.
                    If el IsNot Nothing Then p.SetValue(result, Convert.ChangeType(el.Value, p.PropertyType))
                Next
            Catch ex As Exception
                ' Failures are only logged. The caller gets an instance either way and cannot tell
                ' a broken file from one holding default values.
                Log.Write(ex, GetType(T).Name & ".Load")
            End Try
            Return result
        End Function

        ''' <summary>Rewrites this section only, keeping the others.</summary>
        Public Function Save() As Boolean
            Try
                ' When the file does not exist, a new document with an empty root is started, so
                ' the first Save of any section creates the file.
                Dim doc = If(IO.File.Exists(C.Config.ConfPath), XDocument.Load(C.Config.ConfPath), New XDocument(New XElement("root")))
                ' Each property becomes one element holding the value's text, for example Horas =
                ' 3 gives <Horas>3</Horas>. Booleans are written as true or false, which Load
                ' converts back. A Nothing string becomes an empty element and loads back as "".
                Dim sec As New XElement(GetType(T).Name, From p In Fields() Select New XElement(p.Name, p.GetValue(Me)))
                Dim old = doc.Root.Element(GetType(T).Name)
                ' Replacing in place keeps this section's position in the file and leaves every
                ' other section's element as it was.
                If old Is Nothing Then doc.Root.Add(sec) Else old.ReplaceWith(sec)
                doc.Save(C.Config.ConfPath)
                ' Erro is cleared on success so an earlier failure's message does not decide this
                ' call's return value.
                Erro = ""
            Catch ex As Exception
                Log.Write(ex, GetType(T).Name & ".Save")
                Erro = ex.Message
            End Try
            Return Erro = ""
        End Function

        ''' <summary>
        ''' DeclaredOnly limits the fields to properties declared on the concrete class, which keeps
        ''' the inherited Erro out of the file. Every public instance property of a section must
        ''' therefore convert from a string in Load.
        ''' </summary>
        Private Shared Function Fields() As IEnumerable(Of PropertyInfo)
            Return GetType(T).GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
        End Function

    End Class

    ''' <summary>
    ''' UpdateApps in TimerTick reads Frequencia, Dias, Horas and Caminho from this section on each
    ''' run.
    ''' </summary>
    Public Class Configs
        Inherits Section(Of Configs)

        ''' <summary>Folder where Frequencia 1 leaves the downloaded packages.</summary>
        Public Property Caminho As String = ""
        ''' <summary>0 install automatically, 1 download automatically, 2 only warn, 3 manually.</summary>
        Public Property Frequencia As Integer = 0
        ''' <summary>0 every day, 1 to 7 a weekday (1 Sunday).</summary>
        Public Property Dias As Integer = 0
        ''' <summary>-1 every hour, else the hour of the day.</summary>
        Public Property Horas As Integer = 3
        Public Property DownloadBetasVersion As Boolean = False
        Public Property EnableMultiService As Boolean = False
        Public Property Servico As String = ""
    End Class

    Public Class Escola
        Inherits Section(Of Escola)

        Public Property Cod_Cliente As String = ""
        Public Property Email As String = ""
        Public Property EmailResp As String = ""
        Public Property NIF As String = ""
        Public Property Nome As String = ""
        Public Property NomeImpressao As String = ""
        Public Property NomeImpressaoProfissional As String = ""
        Public Property RecebeAvisos As Boolean = False
    End Class

    ''' <summary>The installation folder of each application; one property per AppItem.</summary>
    Public Class Pathes
        Inherits Section(Of Pathes)

        ''' <summary>
        ''' Each property name must match an AppItem member name exactly, because LoadAsList looks
        ''' the property up by the member's name. An AppItem member with no property of that name is
        ''' never listed.
        ''' </summary>
        Public Property GalmelioProfissional As String = ""
        Public Property GalmelioAlunos As String = ""
        Public Property ConsultaAlunos As String = ""
        Public Property GalmelioPessoal As String = ""
        Public Property GalmelioPessoal_RH As String = ""
        Public Property CadernetaAluno As String = ""
        Public Property GalmelioASE As String = ""
        Public Property GalmelioEFA As String = ""
        Public Property GalmelioFModulares As String = ""
        Public Property GalmelioFSE As String = ""
        Public Property GalmelioCIBE As String = ""
        Public Property GalmelioContabilidade As String = ""
        Public Property GalmelioRecorrente As String = ""
        Public Property GalmelioProfij As String = ""
        Public Property GalmelioCorreio As String = ""
        Public Property GalmelioInventario As String = ""
        Public Property ConsultaAlunos_v2 As String = ""
        Public Property GalmelioPAA As String = ""

        Public Class PathItem
            Public Property App As AppItem
            Public Property AppPath As String
        End Class

        ''' <summary>The saved applications, those whose path is not blank.</summary>
        Public Function LoadAsList() As List(Of PathItem)
            ' The loop walks AppItem members in enum order and keeps those whose same-named
            ' property holds a non-blank path. For example, if only GalmelioAlunos is set to
            ' "C:\GA", the list holds that one item. Blank, whitespace-only or missing paths are
            ' left out.
            Dim loaded = Load()
            Return (From app As AppItem In [Enum].GetValues(GetType(AppItem))
                    Let p = GetType(Pathes).GetProperty(app.ToString())
                    Where p IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(CStr(p.GetValue(loaded)))
                    Select New PathItem With {.App = app, .AppPath = CStr(p.GetValue(loaded))}).ToList()
        End Function

    End Class

End Namespace
