Imports System.Runtime.InteropServices

''' <summary>A connection to a Windows share with other credentials, through the Windows network API (mpr.dll).</summary>
Public Class UNCAccessWithCredentials
    Implements IDisposable

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Structure NETRESOURCE
        Public dwScope As Integer
        Public dwType As Integer
        Public dwDisplayType As Integer
        Public dwUsage As Integer
        Public lpLocalName As String
        Public lpRemoteName As String
        Public lpComment As String
        Public lpProvider As String
    End Structure

    Private Const RESOURCETYPE_DISK As Integer = 1

    <DllImport("mpr.dll", CharSet:=CharSet.Unicode)>
    Private Shared Function WNetAddConnection2(ByRef netResource As NETRESOURCE, password As String, userName As String, flags As Integer) As Integer
    End Function

    <DllImport("mpr.dll", CharSet:=CharSet.Unicode)>
    Private Shared Function WNetCancelConnection2(name As String, flags As Integer, force As Boolean) As Integer
    End Function

    Private _remote As String = ""

    ''' <summary>The Win32 error code of the last failed call.</summary>
    Public Property LastError As Integer

    ''' <summary>Connects to the share; False with LastError set when Windows refuses.</summary>
    Public Function NetUseWithCredentials(unc As String, user As String, domain As String, pass As String) As Boolean
        Dim nr As New NETRESOURCE With {.dwType = RESOURCETYPE_DISK, .lpRemoteName = unc}
        LastError = WNetAddConnection2(nr, pass, domain & "\" & user, 0)
        If LastError <> 0 Then Return False
        _remote = unc
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If _remote = "" Then Return
        WNetCancelConnection2(_remote, 0, True)
        _remote = ""
    End Sub

End Class
