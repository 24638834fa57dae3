' Collects a school's identification data from the form, checks it, saves it through the Services
' configuration Escola object, and reports the result to the host through an event. The host calls
' PopulateForm to set the description text. A Seguinte click then runs validation, fills in a
' default print name, saves, and raises SeguinteClicked with the save result. If validation fails,
' only a warning is shown.
Imports Services

Public Class DadosEscola

    Public Sub PopulateForm()
        lblDescricao.Text = "Os dados são necessários para futuros pedidos de licenciamento, identificação da escola e avisos de novas versões." & vbNewLine & _
                            "Estes dados não têm fins terceiros."
    End Sub


#Region "Events"

    Public Event SeguinteClicked(ByVal savedWithSuccess As Boolean)

#End Region

#Region "Event Handlers"

    Private Sub btnSeguinte_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnSeguinte.Click

        ' A failed check returns early, so nothing is saved and no event is raised.
        If BadDataOn() Then Return

        ' An empty print name takes the trimmed school name, written back to the textbox so
        ' SaveXML stores it.
        If Trim(txtEscolaImpressao.Text) = "" Then txtEscolaImpressao.Text = Trim(txtNomeEscola.Text)

        Dim b As Boolean = SaveXML()
        RaiseEvent SeguinteClicked(b)

    End Sub

#End Region

#Region "XML"

    Private Function SaveXML() As Boolean
        Dim Escola As New Services.MyXML.Config.Escola

        Escola.Cod_Cliente = txtCodCliente.Text.Trim
        Escola.Email = txtEmailEscola.Text.Trim
        Escola.EmailResp = txtEmailResp.Text.Trim
        Escola.NIF = txtNIF.Text.Trim
        Escola.Nome = txtNomeEscola.Text.Trim
        Escola.NomeImpressao = txtEscolaImpressao.Text.Trim
        Escola.NomeImpressaoProfissional = txtEscolaImpressaoPro.Text.Trim
        Escola.RecebeAvisos = chkAvisos.Checked

        ' The Boolean from Save becomes the savedWithSuccess event argument.
        Return Escola.Save
    End Function

#End Region

#Region "Support"

    Private Function BadDataOn() As Boolean

        ' Messages accumulate so the user sees every failed field at once.
        Dim Msg As String = ""
        If Trim(txtNomeEscola.Text) = "" Then
            Msg = "Nome da escola inválido." & vbNewLine
        End If

        If Not IsNumeric(txtNIF.Text) Then
            Msg = Msg & "NIF inválido." & vbNewLine
        End If

        If Trim(txtEmailResp.Text) = "" Then
            Msg = Msg & "Email do responsável inválido."
        End If

        If Msg = "" Then
            Return False
        Else
            MyMsg.W(Msg)
            Return True
        End If

    End Function

#End Region

End Class
