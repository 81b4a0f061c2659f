Imports System.IO

Module Globals
    Public Mitarbeiternr As String
    Public Userdata As DataSet = New DataSet
    Public UserRechte As Integer = -1
    Public coldstarter As String = My.Settings.ColdStarter
    Public DefaultExtension As Integer = 0
    Public Applikationsdaten As DataTable = New DataTable
    Public tgnummer As String

    Public Function ApplicationPath() As String
        ' Gives the folder of the entry assembly with a trailing backslash, so callers can append
        ' a file name directly.
        Return Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\"
    End Function

End Module
