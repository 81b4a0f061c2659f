Imports System.Reflection
Imports Plugin_Börsenabrechnung

' The window's jobs through Form1 as a host opens it, against PostgreSQL and the SQL Server
' stand-in that run.sh starts; each test loads its own small data with psql.
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' The constructor deletes and recreates this folder before each test, so the Office test can
    ''' expect exactly one file in it.
    ''' </summary>
    Private Shared ReadOnly Temp As String = Path.Combine(Path.GetTempPath(), "boersen-tests")
    Private Const ViewerLog As String = "/tmp/coldviewer.log"
    Private ReadOnly host As New Form With {.IsMdiContainer = True}

    ''' <summary>
    ''' Runs once, before any Form1 is made; Encrypt=False fits the SqlServer module, which offers
    ''' no encryption.
    ''' </summary>
    Shared Sub New()
        Dim settings = Global.Plugin_Börsenabrechnung.My.MySettings.Default
        settings("Connectionstring") = "Data Source=127.0.0.1,14330;User ID=tests;Password=tests;Encrypt=False"
        ' Resolved from the test binary's folder, four levels up.
        settings("ColdStarter") = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/coldviewer.sh"))
        settings("Temppath") = Temp
    End Sub

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test starts from this data; partner
        ' numbers are inserted out of name order so that sorting by number and by name gives
        ' different lists.
        Sql("TRUNCATE dbo.applikationsdaten, dbo.partner, dbo.struktur, dbo.dokument, dbo.colddokument, dbo.journal;
            INSERT INTO dbo.applikationsdaten VALUES ('gui', 'sys', 'user', 'pw');
            INSERT INTO dbo.partner VALUES (2, 'Alpha'), (1, 'Zeta'), (3, 'Mitte');
            INSERT INTO dbo.struktur VALUES (10, 1, NULL, 'Abrechnungen'), (11, 1, 10, 'Kauf'), (20, 2, NULL, 'Belege'), (21, 2, NULL, 'Briefe');
            INSERT INTO dbo.dokument VALUES (1, 2, 20, 'b.pdf', 'Abrechnung', NULL, NULL), (2, 2, 20, 'a.pdf', 'Abrechnung', 'Archiv A', NULL),
                (3, 2, 21, 'brief.txt', 'Office', NULL, '\x4869'), (4, 1, 11, 'k.pdf', 'Abrechnung', NULL, NULL);
            INSERT INTO dbo.colddokument VALUES (1, 0, 'ID1'), (2, 0, 'ID2'), (3, 0, 'Office');")
        ' Emptying the folder keeps files from earlier tests out of the Single() check.
        If Directory.Exists(Temp) Then Directory.Delete(Temp, True)
        Directory.CreateDirectory(Temp)
        ' Without this, ViewerCall could return an older test's command line.
        File.Delete(ViewerLog)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Dispose()
    End Sub

    Private Shared Function Sql(command As String) As String
        ' ON_ERROR_STOP makes psql exit non-zero on the first failing statement, which the
        ' exit-code assert then catches; -qAt prints bare rows with fields joined by "|".
        Dim psql = Process.Start(New ProcessStartInfo("psql", "-qAt -v ON_ERROR_STOP=1") With {.RedirectStandardInput = True, .RedirectStandardOutput = True, .UseShellExecute = False})
        psql.StandardInput.Write(command)
        ' Closing input ends psql's script so that it can exit.
        psql.StandardInput.Close()
        ' Reading all output before waiting keeps psql from blocking on a full output pipe.
        Dim output = psql.StandardOutput.ReadToEnd()
        psql.WaitForExit()
        Assert.Equal(0, psql.ExitCode)
        Return output.Trim()
    End Function

    Private Function Open() As Form1
        Dim plugin As New Form1 With {.MdiParent = host}
        host.Show()
        plugin.Show()
        ' Lets queued window messages run before the test reads the controls.
        Application.DoEvents()
        Return plugin
    End Function

    ' Opens the window on partner Alpha with the documents of its tree node number node.
    Private Function OpenDocuments(node As Integer) As Form1
        Dim plugin = Open()
        ' Index 1 in number order is Alpha, partner 2.
        plugin.ListPartner.SelectedIndex = 1
        plugin.TreeStruktur.SelectedNode = plugin.TreeStruktur.Nodes(node)
        Return plugin
    End Function

    Private Shared Function Items(list As ListBox) As String
        Return String.Join(",", list.Items.Cast(Of Object))
    End Function

    Private Shared Function Texts(nodes As TreeNodeCollection) As String
        Return String.Join(",", nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
    End Function

    Private Shared Function Column(grid As DataGridView, name As String) As String
        ' Leaves out the empty new-row line a DataGridView may show.
        Return String.Join(",", grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(name).Value))
    End Function

    ' The archive viewer stand-in runs on its own: waits for the command line it records.
    Private Shared Function ViewerCall() As String
        ' Tries 50 times 100 ms, about five seconds, then gives "".
        For i = 1 To 50
            If File.Exists(ViewerLog) Then Return File.ReadAllText(ViewerLog).Trim()
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    Private Shared Sub Raise(control As Control, method As String, e As EventArgs)
        ' The On methods are protected, so reflection calls them; Invoke dispatches virtually, so
        ' the grid's own override runs.
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {e})
    End Sub

    <Fact>
    Public Sub Opening_lists_the_partners_by_number_and_shows_the_first_partners_tree()
        Dim plugin = Open()
        ' Partner numbers 1, 2, 3 belong to Zeta, Alpha and Mitte, so number order puts Zeta
        ' first.
        Assert.Equal("Zeta,Alpha,Mitte", Items(plugin.ListPartner))
        Assert.Equal("1,2,3", Items(plugin.ListboxBPNr))
        ' The first partner is number 1, whose root 10 holds child 11.
        Assert.Equal("Abrechnungen", Texts(plugin.TreeStruktur.Nodes))
        Assert.Equal("Kauf", Texts(plugin.TreeStruktur.Nodes(0).Nodes))
    End Sub

    <Fact>
    Public Sub An_empty_partner_list_opens_without_error()
        Sql("TRUNCATE dbo.partner")
        Dim plugin = Open()
        Assert.Empty(plugin.ListPartner.Items)
        Assert.Empty(plugin.TreeStruktur.Nodes)
    End Sub

    <Fact>
    Public Sub Sorting_by_name_and_back_keeps_the_numbers_in_step()
        Dim plugin = Open()
        ' The names come out alphabetically after this click, and the numbers 2, 3, 1 follow their
        ' names.
        plugin.ToolStripButton3.PerformClick()
        Assert.Equal("Alpha,Mitte,Zeta", Items(plugin.ListPartner))
        Assert.Equal("2,3,1", Items(plugin.ListboxBPNr))
        ' Index 2 in name order is Zeta, partner 1, so the tree shows partner 1's root.
        plugin.ListPartner.SelectedIndex = 2
        Assert.Equal("Abrechnungen", Texts(plugin.TreeStruktur.Nodes))
        plugin.ToolStripButton2.PerformClick()
        Assert.Equal("Zeta,Alpha,Mitte", Items(plugin.ListPartner))
        Assert.Equal("1,2,3", Items(plugin.ListboxBPNr))
    End Sub

    <Fact>
    Public Sub Selecting_a_partner_shows_its_tree()
        Dim plugin = Open()
        ' Alpha is partner 2, which has two roots, 20 and 21.
        plugin.ListPartner.SelectedIndex = 1
        Assert.Equal("Belege,Briefe", Texts(plugin.TreeStruktur.Nodes))
    End Sub

    <Fact>
    Public Sub Selecting_a_node_shows_its_documents()
        Dim plugin = OpenDocuments(0)
        ' Node 0 is structure 20, which holds documents 1 and 2; node 1 is structure 21 with
        ' document 3.
        Assert.Equal("1,2", Column(plugin.C1Daten, "Dokumentid"))
        Assert.Equal("b.pdf,a.pdf", Column(plugin.C1Daten, "Dokumentname"))
        plugin.TreeStruktur.SelectedNode = plugin.TreeStruktur.Nodes(1)
        Assert.Equal("brief.txt", Column(plugin.C1Daten, "Dokumentname"))
    End Sub

    ' A right mouse-down on the second row makes it the current row; the double-click acts on it.
    <Fact>
    Public Sub Showing_an_archived_document_starts_the_viewer_and_writes_the_journal()
        Dim plugin = OpenDocuments(0)
        Dim row = plugin.C1Daten.GetRowDisplayRectangle(1, True)
        ' Five pixels inside the second row's rectangle, so the hit lands on row 1.
        Raise(plugin.C1Daten, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, row.X + 5, row.Y + 5, 0))
        Raise(plugin.C1Daten, "OnDoubleClick", EventArgs.Empty)
        ' Document 2 has folder "Archiv A" and archive id ID2; the first four switches come from
        ' the applikationsdaten row.
        Assert.Equal("/e gui /S sys /U user /P pw /f Archiv A /d ID2 /t", ViewerCall())
        ' Expects document 2, the action text, employee 0, partner 2 Alpha and type Abrechnung,
        ' then a field starting with four digits and a dash.
        Assert.Matches("^2\|Cold-Anzeige\|0\|2\|Alpha\|Abrechnung\|\d{4}-", Sql("SELECT * FROM dbo.journal"))
        ' A viewer that can't be started with the application data is a document not found.
        Globals.Applikationsdaten.Rows.Clear()
        Assert.False(plugin.ShowColdDoc("2", plugin, "ID2"))
    End Sub

    <Fact>
    Public Sub An_archived_document_without_folder_row_opens_in_the_default_folder()
        Dim plugin = OpenDocuments(0)
        ' Acts on the current row, the first one, document 1, whose folder is NULL.
        plugin.DokumentAnzeigenToolStripMenuItem.PerformClick()
        Assert.Equal("/e gui /S sys /U user /P pw /f WELVITIX Kundenoutput AGI-OMS für EDOKA User /d ID1 /t", ViewerCall())
        ' Nor an archive id: the viewer is started in the default folder all the same.
        File.Delete(ViewerLog)
        plugin.ListPartner.SelectedIndex = 0
        ' Zeta's child node is structure 11 with document 4, which has no colddokument row, so /d
        ' stays empty.
        plugin.TreeStruktur.SelectedNode = plugin.TreeStruktur.Nodes(0).Nodes(0)
        plugin.DokumentAnzeigenToolStripMenuItem.PerformClick()
        Assert.Equal("/e gui /S sys /U user /P pw /f WELVITIX Kundenoutput AGI-OMS für EDOKA User /d /t", ViewerCall())
    End Sub

    <Fact>
    Public Sub Showing_an_Office_document_writes_its_stored_bytes_to_the_temp_folder()
        ' Node 1 is structure 21, holding the Office document 3 with its stored bytes.
        Dim plugin = OpenDocuments(1)
        ' Mono 6.8 can't open a data file through Process.Start, so the call after the write fails.
        Assert.Throws(Of ComponentModel.Win32Exception)(Sub() plugin.DokumentAnzeigenToolStripMenuItem.PerformClick())
        Dim written = Directory.GetFiles(Temp).Single()
        ' The name is "View_", 17 digits, an underscore and the document's own name.
        Assert.Matches("/View_\d{17}_brief\.txt$", written)
        Assert.Equal(New Byte() {&H48, &H69}, File.ReadAllBytes(written))
    End Sub

    <Fact>
    Public Sub Get_From_DB_gives_False_where_nothing_is_stored()
        ' Document 1's stored file is NULL, so nothing is written.
        Assert.False(New DocumentDatabase().Get_From_DB("1", Path.Combine(Temp, "x"), ""))
        Assert.Empty(Directory.GetFiles(Temp))
    End Sub

    <Fact>
    Public Sub Datei_Beenden_closes_the_window()
        Dim plugin = Open()
        plugin.BeendenToolStripMenuItem.PerformClick()
        Assert.True(plugin.IsDisposed)
    End Sub
End Class
