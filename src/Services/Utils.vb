Namespace Services

    Public Class Utils

        ''' <summary>A size in bytes for people to read, e.g. 1536 gives "1,5 KB".</summary>
        Public Shared Function FormatFileSize(size As Long) As String
            Dim units = {"B", "KB", "MB", "GB", "TB"}
            Dim value As Double = size
            Dim unit = 0
            While Math.Abs(value) >= 1024 AndAlso unit < units.Length - 1
                value /= 1024
                unit += 1
            End While
            Return value.ToString(If(unit = 0, "0", "0.#")) & " " & units(unit)
        End Function

    End Class

End Namespace
