''' <summary>The school data screen of the main window: DadosEscola filled with the saved data.</summary>
Public Class ConfigurarEscola
    Inherits DadosEscola

    Public Sub SetData()
        Dim escola = New Services.MyXML.Config.Escola().Load()
        txtCodCliente.Text = escola.Cod_Cliente
        txtEmailEscola.Text = escola.Email
        txtEmailResp.Text = escola.EmailResp
        txtNIF.Text = escola.NIF
        txtNomeEscola.Text = escola.Nome
        txtEscolaImpressao.Text = escola.NomeImpressao
        txtEscolaImpressaoPro.Text = escola.NomeImpressaoProfissional
        chkAvisos.Checked = escola.RecebeAvisos
    End Sub

End Class
