Imports Microsoft.Win32.TaskScheduler

Friend Class Configuracao
    Inherits InstallData

    Sub New(ByVal install As Boolean)
        MyBase.New(install)
    End Sub

    ''' <summary>
    ''' Fills the form from the saved settings (update frequency, day, hour, update path and service
    ''' name), then replaces each app's path with its saved path where one exists.
    ''' </summary>
    Public Sub SetData()

        SetTextToSubmitButton("Gravar")

        ' Settings and the saved app paths are both read again on every call.
        Dim cfg = New Services.MyXML.Config.Configs().Load
        Dim lstp = New Services.MyXML.Config.Pathes().LoadAsList

        cmbUpdates.SelectedValue = cfg.Frequencia
        cmbDias.SelectedValue = cfg.Dias
        cmbHoras.SelectedValue = cfg.Horas
        txtPathUpdates.Text = cfg.Caminho
        SetServiceName(Services.Instance.Name)

        ' Apps with no saved path keep their current path and are left out of _hLoadedData.
        For Each app In GetAppsContainer
            ' When several saved entries share an App value, only the first is used.
            Dim lp = lstp.FirstOrDefault(Function(x) x.App = app.App)
            If lp Is Nothing Then Continue For
            app.Path = lp.AppPath
            _hLoadedData.Add(app.App, app.Path)
        Next

    End Sub

End Class
