''' <summary>
''' Imports a configuration XML file into Services.C.Config.ConfPath, or exports ConfPath to a
''' chosen folder. The caller sets _Importacao before calling _PopulateForm, which fixes one end of
''' the transfer to ConfPath and opens the picker for the other end once the form is shown.
''' btnOK_Click checks the paths. On import it also checks that the source holds root/Escola,
''' root/Configs and root/Pathes, moves the current config aside as a .old.xml backup, and writes
''' the source in its place. It then locks the form and raises _Done.
''' </summary>
Public Class JConfImpExp

    Private imp As Boolean

    Public Event _Done()

    Public WriteOnly Property _Importacao As Boolean
        Set(value As Boolean)
            imp = value
        End Set
    End Property

    Public Sub _PopulateForm()
        If imp Then
            btnPara.Enabled = False
            txtPara.Text = Services.C.Config.ConfPath
            lblEstado.Text = "Importação"
            ' Shown fires when the form first appears, so the source picker opens without a click.
            AddHandler Shown, AddressOf btnDe_Click
        Else
            btnDe.Enabled = False
            txtDe.Text = Services.C.Config.ConfPath
            lblEstado.Text = "Exportação"
            AddHandler Shown, AddressOf btnPara_Click
        End If
    End Sub

    Private Sub btnDe_Click(sender As System.Object, e As System.EventArgs) _
    Handles btnDe.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK _
        Then txtDe.Text = OpenFileDialog1.InitialDirectory & "\" & OpenFileDialog1.FileName
        CorrigeCaminho(txtDe)
    End Sub

    Private Sub btnPara_Click(sender As System.Object, e As System.EventArgs) _
    Handles btnPara.Click
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK _
        Then txtPara.Text = FolderBrowserDialog1.SelectedPath
        CorrigeCaminho(txtPara)
    End Sub

    Private Sub CorrigeCaminho(ByVal txt As TextBox)
        ' Only one leading backslash is removed.
        If txt.Text.StartsWith("\") Then txt.Text = txt.Text.Substring(1)
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) _
    Handles btnOK.Click

        ' Trim makes a path of only spaces count as empty.
        If Trim(txtDe.Text) = "" OrElse Trim(txtPara.Text) = "" Then
            MyMsg.W("Caminho(s) inválido(s)", MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim fonte As Byte() = Nothing
        If imp Then
            Try
                Dim ds = New Xml.XmlDocument
                ds.Load(txtDe.Text)
                Dim root = ds("root")
                If root Is Nothing _
                OrElse root("Escola") Is Nothing _
                OrElse root("Configs") Is Nothing _
                OrElse root("Pathes") Is Nothing Then
                    OpenFileDialog1.Title = "Selecione um ficheiro válido."
                    ' Reopens the picker with the new title so the user can choose again; OK must
                    ' then be pressed again.
                    btnDe.PerformClick()
                    Exit Sub
                End If
            Catch ex As Exception
                Services.Log.Write(ex)
                OpenFileDialog1.Title = "Selecione um ficheiro válido."
                btnDe.PerformClick()
                Exit Sub
            End Try
            ' Every ".xml" in the path is replaced, so "C:\cfg\conf.xml" gives
            ' "C:\cfg\conf.old.xml".
            Dim fica = Replace(Services.C.Config.ConfPath, ".xml", ".old.xml")
            ' The source is read first, as the moves below take it away when it is ConfPath or
            ' its backup.
            fonte = IO.File.ReadAllBytes(txtDe.Text)
            ' Removing the previous backup first lets the rename below take its name.
            IO.File.Delete(fica)
            If IO.File.Exists(Services.C.Config.ConfPath) Then _
                My.Computer.FileSystem.RenameFile( _
                    Services.C.Config.ConfPath, IO.Path.GetFileName(fica))
        End If
        ' A target that is not an existing file is taken as a folder unless its text contains
        ' ".xml", so "D:\bk" becomes "D:\bk\configs.xml". On import ConfPath has just been
        ' renamed, so this test runs for it too.
        If Not IO.File.Exists(txtPara.Text) Then _
            txtPara.Text &= If(txtPara.Text.Contains(".xml"), "", IO.Path.DirectorySeparatorChar & "configs.xml")

        ' An export overwrites any file already at the target.
        If imp Then IO.File.WriteAllBytes(txtPara.Text, fonte) Else IO.File.Copy(txtDe.Text, txtPara.Text, True)

        ' All three buttons are locked, so the transfer can run only once per form.
        btnDe.Enabled = False
        btnPara.Enabled = False
        btnOK.Enabled = False

        lblEstado.Text = If(imp, "Deverá reiniciar a aplicação assim que possível.", "Sucesso.")

        RaiseEvent _Done()

    End Sub

End Class
