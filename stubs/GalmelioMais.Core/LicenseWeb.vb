' Stand-in for the maker's licence check (GalmelioMais.Core.LicenseWeb). The real check cannot be had
' here, so this one refuses every licence: nothing may make it pass.
Public Class LicenseWeb

    Public Enum State
        Valid
        Limited
        Invalid
    End Enum

    Private ReadOnly _licence As String

    Public Sub New(licence As String)
        _licence = licence
    End Sub

    Public ReadOnly Property LicenseState As State
        Get
            Return State.Invalid
        End Get
    End Property

End Class
