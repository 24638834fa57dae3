' Stand-in for the maker's shared library (GalmelioMais.Core), which no registry serves: only the
' members the updater calls.
Namespace [Shared]

    ''' <summary>The school applications the updater looks after; the description is the print name.</summary>
    Public Enum AppItem
        <Description("Galmelio Profissional")> GalmelioProfissional
        <Description("Galmelio Alunos")> GalmelioAlunos
        <Description("Consulta Alunos")> ConsultaAlunos
        <Description("Galmelio Pessoal")> GalmelioPessoal
        <Description("Galmelio Pessoal RH")> GalmelioPessoal_RH
        <Description("Caderneta do Aluno")> CadernetaAluno
        <Description("Galmelio ASE")> GalmelioASE
        <Description("Galmelio EFA")> GalmelioEFA
        <Description("Galmelio Formações Modulares")> GalmelioFModulares
        <Description("Galmelio FSE")> GalmelioFSE
        <Description("Galmelio CIBE")> GalmelioCIBE
        <Description("Galmelio Contabilidade")> GalmelioContabilidade
        <Description("Galmelio Recorrente")> GalmelioRecorrente
        <Description("Galmelio Profij")> GalmelioProfij
        <Description("Galmelio Correio")> GalmelioCorreio
        <Description("Galmelio Inventário")> GalmelioInventario
        <Description("Consulta Alunos v2")> ConsultaAlunos_v2
        <Description("Galmelio PAA")> GalmelioPAA
        <Description("Inject")> Inject
    End Enum

    ''' <summary>The databases named in an application's Web.config.</summary>
    Public Enum BdItem
        <Description("Galmelio")> Galmelio
        <Description("Log")> Log
    End Enum

    ''' <summary>A periodic task that an application ships in its bin folder.</summary>
    Public Interface ITaskGalmelio
        ReadOnly Property Application As AppItem
        ReadOnly Property TaskName As String
        Sub SetupDataConnections(connections As Dictionary(Of BdItem, String))
        Sub Run()
    End Interface

End Namespace
