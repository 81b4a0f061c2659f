Imports System.Data.SqlClient

' The document database: each member runs one stored procedure (db/schema.sql).
Public Class DocumentDatabase
    Public Connectionstring As String = My.Settings.Connectionstring
    Public dsdaten As DataSet

    Private Function Get_Data(ByVal procedure As String, ByVal ParamArray parameter() As Object) As DataTable
        Dim sqlcon As New SqlConnection(Connectionstring)
        Dim sqlcomd As New SqlCommand(procedure, sqlcon)
        sqlcomd.CommandType = CommandType.StoredProcedure
        For i As Integer = 0 To parameter.Length - 1 Step 2
            sqlcomd.Parameters.AddWithValue(parameter(i), parameter(i + 1))
        Next
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter(sqlcomd)
        Try
            da.Fill(dt)
        Finally
            sqlcomd.Dispose()
            da.Dispose()
            sqlcon.Dispose()
        End Try
        Return dt
    End Function

    ' Fills dsdaten with the rows of the procedure that nr selects; 4: the application data.
    Public Sub Exec_sp_(ByVal nr As Integer, ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String)
        dsdaten = New DataSet
        Select Case nr
            Case 4
                dsdaten.Tables.Add(Get_Data("dbo.sp_get_applikationsdaten"))
        End Select
    End Sub

    ' sort 0: by partner number, 1: by partner name; both lists get the same order.
    Public Sub Get_Partnerlist(ByVal listnamen As ListBox, ByVal listnummern As ListBox, ByVal sort As Integer)
        Dim dt As DataTable = Get_Data("dbo.sp_get_partnerlist", "@sort", sort)
        listnamen.Items.Clear()
        listnummern.Items.Clear()
        For Each row As DataRow In dt.Rows
            listnamen.Items.Add(row("partner_kurzname"))
            listnummern.Items.Add(row("partnernr"))
        Next
    End Sub

    ' Each node's Tag is its structure id, which Get_Dokumente takes.
    Public Sub Get_Struktur(ByVal tree As TreeView, ByVal partnernr As Object)
        Dim dt As DataTable = Get_Data("dbo.sp_get_struktur", "@partnernr", partnernr)
        Dim nodes As New Dictionary(Of Integer, TreeNode)
        tree.Nodes.Clear()
        For Each row As DataRow In dt.Rows
            nodes(row("id")) = New TreeNode(row("bezeichnung").ToString) With {.Tag = row("id")}
        Next
        For Each row As DataRow In dt.Rows
            If IsDBNull(row("parent_id")) Then
                tree.Nodes.Add(nodes(row("id")))
            Else
                nodes(row("parent_id")).Nodes.Add(nodes(row("id")))
            End If
        Next
    End Sub

    Public Sub Get_Dokumente(ByVal grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal partnernr As Object, ByVal struktur_id As Object)
        grid.DataSource = Get_Data("dbo.sp_get_dokumente", "@partnernr", partnernr, "@struktur_id", struktur_id)
    End Sub

    ' The document's archive id number index (0 to 2), "Office" for a file stored in the database.
    Public Function get_colddokumentid(ByVal dokumentid As String, ByVal index As Integer) As String
        Return Get_Data("dbo.sp_get_colddokumentid", "@dokumentid", dokumentid, "@index", index).Rows(0)(0).ToString
    End Function

    ' Writes the document's stored file to pfad; False where none is stored or it can't be written.
    Public Function Get_From_DB(ByVal dokumentid As String, ByVal pfad As String, ByVal extension As String) As Boolean
        Try
            Dim datei As Object = Get_Data("dbo.sp_get_dokument_datei", "@dokumentid", dokumentid).Rows(0)(0)
            If IsDBNull(datei) Then Return False
            IO.File.WriteAllBytes(pfad, datei)
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Sub Journal_Dokumentzugriff(ByVal dokumentid As String, ByVal aktion As String, ByVal mitarbeiternr As Integer, ByVal partnernr As Object, ByVal partner_kurzname As Object, ByVal dokumenttyp As Object)
        Get_Data("dbo.sp_insert_journal", "@dokumentid", dokumentid, "@aktion", aktion, "@mitarbeiternr", mitarbeiternr, "@partnernr", partnernr, "@partner_kurzname", partner_kurzname, "@dokumenttyp", dokumenttyp)
    End Sub
End Class
