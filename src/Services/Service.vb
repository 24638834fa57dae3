Namespace Services

    ''' <summary>The choices of the update schedule, as tables of pk and value.</summary>
    Public Class Service

        ''' <summary>0 install automatically, 1 download automatically, 2 only warn, 3 manually.</summary>
        Public Function PreencheFrequencia() As DataTable
            Return Table({0, 1, 2, 3}, {"Instalar automaticamente", "Transferir automaticamente", "Apenas avisar", "Manualmente"})
        End Function

        ''' <summary>0 every day, 1 to 7 a weekday from Sunday.</summary>
        Public Function PreencheDias() As DataTable
            Return Table({0, 1, 2, 3, 4, 5, 6, 7}, {"Todos os dias", "Domingo", "Segunda-feira", "Terça-feira", "Quarta-feira", "Quinta-feira", "Sexta-feira", "Sábado"})
        End Function

        ''' <summary>-1 every hour, then the hours 0 to 23.</summary>
        Public Function PreencheHoras() As DataTable
            Dim pks = Enumerable.Range(-1, 25).ToArray()
            Return Table(pks, pks.Select(Function(h) If(h < 0, "De hora a hora", h.ToString("00") & ":00")).ToArray())
        End Function

        Private Shared Function Table(pks As Integer(), values As String()) As DataTable
            Dim dt As New DataTable
            dt.Columns.Add("pk", GetType(Integer))
            dt.Columns.Add("value", GetType(String))
            For i = 0 To pks.Length - 1
                dt.Rows.Add(pks(i), values(i))
            Next
            Return dt
        End Function

    End Class

End Namespace
