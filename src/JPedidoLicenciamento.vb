''' <summary>The licence request: the PedidoLicenciamento template filled in, sent to the update server.</summary>
Public Class JPedidoLicenciamento
    Inherits Form

    ''' <summary>
    ''' PopulateForm reads these four fields and passes them as format arguments 5 to 8, so the
    ''' caller sets them before calling it.
    ''' </summary>
    Public _AppName As String = ""
    Public _Licenca As String = ""
    Public _Majorappversionfile As String = ""
    Public _Version As String = ""

    Public Event PedidoFeito()

    ''' <summary>
    ''' The request goes out exactly as this box shows it, so any edit the user makes here is part
    ''' of what is sent.
    ''' </summary>
    Private ReadOnly txtPedido As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Vertical}
    Private WithEvents btnEnviar As New Button With {.Dock = DockStyle.Bottom, .Height = 30, .Text = "Enviar pedido"}

    Public Sub New()
        Text = "Pedido de licenciamento"
        Size = New Size(500, 420)
        StartPosition = FormStartPosition.CenterParent
        Icon = My.Resources.favicon
        Controls.Add(txtPedido)
        Controls.Add(btnEnviar)
    End Sub

    ''' <summary>
    ''' Format arguments 0 to 4 come from the saved school data: name, NIF, client code, email and
    ''' the responsible person's email.
    ''' </summary>
    Public Sub PopulateForm()
        Dim escola = New Services.MyXML.Config.Escola().Load()
        txtPedido.Text = String.Format(My.Resources.PedidoLicenciamento, escola.Nome, escola.NIF, escola.Cod_Cliente,
                                       escola.Email, escola.EmailResp, _AppName, _Version, _Majorappversionfile, _Licenca)
    End Sub

    ''' <summary>
    ''' Any failure in the upload is logged and shown, and the method returns early. The form stays
    ''' open and PedidoFeito is not raised.
    ''' </summary>
    Private Sub btnEnviar_Click(sender As Object, e As EventArgs) Handles btnEnviar.Click
        Try
            Using client As New Net.WebClient With {.Encoding = System.Text.Encoding.UTF8}
                client.UploadString(New Services.WebFileDownloader().GetURLRootFolder("licenca"), txtPedido.Text)
            End Using
        Catch ex As Exception
            Services.Log.Write(ex, "Pedido de licenciamento")
            MyMsg.W(ex)
            Return
        End Try
        ' The event is raised only after UploadString returned, and before the confirmation
        ' message and Close.
        RaiseEvent PedidoFeito()
        MyMsg.W("O pedido de licenciamento foi enviado.")
        Close()
    End Sub

End Class
