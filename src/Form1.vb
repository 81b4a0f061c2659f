' A Windows Forms browser for partner documents, driven by one DocumentDatabase instance shared by
' every handler. On load it calls Exec_sp_ with code 4, keeps a copy of the first result table in
' Applikationsdaten, and fills the two partner lists. Choosing a partner fills the structure tree,
' and choosing a tree node fills the C1Daten grid. Displaying the grid's current row first tries
' up to three cold document ids and falls back to exporting the file to a temp path. Each
' successful display writes a journal entry built from that row.
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Public Class Form1
    Dim db As New DocumentDatabase
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        db.Exec_sp_(4, "", "", "", "", "", "", "", "", "")
        Applikationsdaten = db.dsdaten.Tables(0).Copy
        db.Get_Partnerlist(Me.ListPartner, Me.ListboxBPNr, 0)

        ' Selecting index 0 raises SelectedIndexChanged, which loads the first partner's tree; an
        ' empty list throws ArgumentOutOfRangeException, which is swallowed so the form still
        ' opens.
        Try
            ListPartner.SelectedIndex = 0
        Catch ex As ArgumentOutOfRangeException
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        db.Get_Partnerlist(Me.ListPartner, Me.ListboxBPNr, 0)

    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        db.Get_Partnerlist(Me.ListPartner, Me.ListboxBPNr, 1)

    End Sub

    Private Sub ListPartner_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListPartner.SelectedIndexChanged
        Cursor = Cursors.WaitCursor
        ' Get_Partnerlist fills both lists in one call, so the same index in ListboxBPNr gives the
        ' partner number that goes to Get_Struktur.
        ListboxBPNr.SelectedIndex = ListPartner.SelectedIndex
        db.Get_Struktur(Me.TreeStruktur, ListboxBPNr.SelectedItem)
        Cursor = Cursors.Default
    End Sub

    Private Sub TreeStruktur_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeStruktur.AfterSelect
        Cursor = Cursors.WaitCursor
        ' The selected node's Tag is passed as the structure key, together with the chosen partner
        ' number.
        db.Get_Dokumente(Me.C1Daten, ListboxBPNr.SelectedItem, TreeStruktur.SelectedNode.Tag)
        Cursor = Cursors.Default

    End Sub

    Private Sub DokumentAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DokumentAnzeigenToolStripMenuItem.Click
        Dim dokumentid As String
        Dim cold_dokumentid As String
        dokumentid = C1Daten.Columns("Dokumentid").Value.ToString
        ' The value "Office" skips the viewer. Otherwise cold ids 0, 1 and 2 are tried in turn,
        ' and only after all three fail is the document opened as an Office file.
        cold_dokumentid = db.get_colddokumentid(dokumentid, 0) 'ohne Angabe ald 1. colddokumentid
        If cold_dokumentid = "Office" Then
            show_office(dokumentid, Me)
        Else
            If Not ShowColdDoc(dokumentid, Me, cold_dokumentid) Then
                cold_dokumentid = db.get_colddokumentid(dokumentid, 1)
                If Not ShowColdDoc(dokumentid, Me, cold_dokumentid) Then
                    cold_dokumentid = db.get_colddokumentid(dokumentid, 2)
                    If Not ShowColdDoc(dokumentid, Me, cold_dokumentid) Then
                        show_office(dokumentid, Me)
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Opens a frmcoldview sized 1x1 and reads DocNotFound after Show. It journals the access in
    ''' both branches, disposes the form and returns whether the document was found. A Nothing formx
    ''' falls back to this form as the MDI parent source.
    ''' </summary>
    Public Function ShowColdDoc(ByVal dokumentid As String, formx As Form, cold_dokumentid As String) As Boolean
        Dim frm As New frmcoldview
        frm.Erstellungsdatum = "" 'mit referenznr suchen
        frm.Connectionstring = db.Connectionstring
        frm.Colddokumentid = cold_dokumentid
        frm.DokumentId = dokumentid ''wird für mehrPDF-Docs gebraucht
        If IsNothing(formx) Then
            formx = Me
        End If
        frm.MdiParent = formx.MdiParent
        frm.Width = 1
        frm.Height = 1
        frm.Show()
        If frm.DocNotFound Then
            db.Journal_Dokumentzugriff(dokumentid, "Cold-Anzeige", 0, C1Daten.Columns("Partnernr").Value, C1Daten.Columns("Partner_Kurzname").Value, C1Daten.Columns("Dokumenttyp").Value)
            ShowColdDoc = False
            frm.Dispose()
            Exit Function
        Else
            ShowColdDoc = True
            db.Journal_Dokumentzugriff(dokumentid, "Cold-Anzeige", 0, C1Daten.Columns("Partnernr").Value, C1Daten.Columns("Partner_Kurzname").Value, C1Daten.Columns("Dokumenttyp").Value)
            frm.Dispose()
        End If
    End Function
    Public Sub show_office(ByVal dokumentid As String, formx As Form)
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        ' The name is View_, then a timestamp to the millisecond, then "_" and Dokumentname.
        Dim pfad As String = My.Settings.Temppath + "\View_" & Format(Now(), "yyyyMMddHHmmssfff") & "_" & C1Daten.Columns("Dokumentname").Value.ToString
        ' If the export fails, the user sees a message and neither the file start nor the journal
        ' entry happens.
        If Not db.Get_From_DB(dokumentid, pfad, "") Then
            MsgBox("Das Dokumente kann nicht geladen werden.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The file opens in whatever program the shell associates with its extension.
        Process.Start(pfad)
        db.Journal_Dokumentzugriff(dokumentid, "Office-Anzeige", 0, C1Daten.Columns("Partnernr").Value, C1Daten.Columns("Partner_Kurzname").Value, C1Daten.Columns("Dokumenttyp").Value)
    End Sub

    Private Sub C1Daten_Click(sender As Object, e As EventArgs) Handles C1Daten.Click
    End Sub

    Private Sub C1Daten_DoubleClick(sender As Object, e As EventArgs) Handles C1Daten.DoubleClick
        ' Double-clicking uses the same display logic as the menu item, acting on the grid's
        ' current row.
        DokumentAnzeigenToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub C1Daten_MouseDown(sender As Object, e As MouseEventArgs) Handles C1Daten.MouseDown
        ' Moving the bookmark to the row under the mouse makes a following menu command or
        ' double-click act on the row that was clicked, not the previously selected one. The call
        ' is late-bound on sender.
        sender.bookmark = sender.rowcontaining(e.Y)
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub TreeGX1_Click(sender As Object, e As EventArgs)

    End Sub
End Class
