' Stand-in for the maker's shared library (GalmelioMais.Core): the extension methods the updater calls.
Imports System.Runtime.CompilerServices

Namespace Extensions

    Public Module CommonExtensions

        <Extension()>
        Public Function FormatWith(format As String, ParamArray args As Object()) As String
            Return String.Format(format, args)
        End Function

        <Extension()>
        Public Function NullOrWhiteSpace(text As String) As Boolean
            Return String.IsNullOrWhiteSpace(text)
        End Function

        <Extension()>
        Public Function IsInteger(text As String) As Boolean
            Dim value As Integer
            Return Integer.TryParse(text, value)
        End Function

        <Extension()>
        Public Function IsIn(Of T)(value As T, ParamArray items As T()) As Boolean
            Return items.Contains(value)
        End Function

        ''' <summary>Disposes the object when it is disposable; errors are swallowed.</summary>
        <Extension()>
        Public Sub TryDispose(Of T)(item As T)
            Try
                Dim disposable = TryCast(item, IDisposable)
                If disposable IsNot Nothing Then disposable.Dispose()
            Catch
            End Try
        End Sub

        <Extension()>
        Public Function GetDescription(value As [Enum]) As String
            Return Enums.GetDescription(value)
        End Function

        ''' <summary>The member's name, e.g. "GalmelioAlunos".</summary>
        <Extension()>
        Public Function GetName(value As [Enum]) As String
            Return value.ToString()
        End Function

    End Module

End Namespace

Namespace Extensions.Data

    Public Module DataRowExtensions

        ''' <summary>The column's value, or Nothing when the column is missing or null.</summary>
        <Extension()>
        Public Function [Try](row As DataRow, column As String) As Object
            If Not row.Table.Columns.Contains(column) OrElse row.IsNull(column) Then Return Nothing
            Return row(column)
        End Function

        <Extension()>
        Public Function [Try](Of T)(row As DataRow, column As String, [default] As T) As T
            Dim value = [Try](row, column)
            If value Is Nothing Then Return [default]
            Return CType(value, T)
        End Function

    End Module

End Namespace

Namespace Extensions.Collections

    Public Module DictionaryExtensions

        <Extension()>
        Public Function [Try](Of TKey, TValue)(dictionary As Dictionary(Of TKey, TValue), key As TKey, [default] As TValue) As TValue
            Dim value As TValue
            If dictionary.TryGetValue(key, value) Then Return value
            Return [default]
        End Function

    End Module

End Namespace

Public Class Enums

    ''' <summary>The member's Description attribute, or its name when it has none.</summary>
    Public Shared Function GetDescription(value As [Enum]) As String
        Dim field = value.GetType().GetField(value.ToString())
        Dim attribute = If(field Is Nothing, Nothing, CType(System.Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute))
        Return If(attribute Is Nothing, value.ToString(), attribute.Description)
    End Function

End Class
