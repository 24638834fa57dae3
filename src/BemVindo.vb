''' <summary>
''' Relays user actions as events: the next label raises _SeguinteClicked, and the import label runs
''' a modal JConfImpExp dialog whose _Done is passed on as _Concluido.
''' </summary>
Public Class BemVindo

    Public Event _SeguinteClicked()
    Public Event _Concluido()

    Private Sub lblSeguinte_Click(sender As System.Object, e As System.EventArgs) Handles lblSeguinte.Click

        RaiseEvent _SeguinteClicked()

    End Sub

    Private Sub lblImport_Click(sender As System.Object, e As System.EventArgs) Handles lblImport.Click

        Dim f As New JConfImpExp
        ' Attached before the blocking ShowDialog, so any _Done raised while the dialog is open
        ' gets relayed.
        AddHandler f._Done, AddressOf Concluido
        f._Importacao = True
        f._PopulateForm()
        f.ShowDialog()
        f.Dispose()

    End Sub

    Private Sub Concluido()
        RaiseEvent _Concluido()
    End Sub

End Class
