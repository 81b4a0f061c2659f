''' <summary>
''' A Windows form that opens a document in an external viewer program instead of drawing it itself.
''' When the form loads, it looks up the document's folder and identifier through a stored procedure
''' on Connectionstring and derives a date from the identifier. It then builds a command line from
''' those values and runs it hidden. Callers must therefore set Connectionstring, DokumentId and
''' Erstellungsdatum, and optionally Colddokumentid, before the form is shown; DocNotFound reports
''' afterwards whether the launch failed.
''' </summary>
Public Class frmcoldview
    Inherits System.Windows.Forms.Form


    Private Show_Direkt As Boolean = False
    Private m_print As Boolean = False

    Private m_uvmzvdokumenttyp As String

    Private m_belegart As String
    Private m_auftragnr As String
    Private m_erstellungsdatum As String
    ''' <summary>
    ''' Caller-supplied identifier from the Colddokumentid property; when non-empty it takes
    ''' precedence over the identifier found by the lookup.
    ''' </summary>
    Private m_scolddokumentid As String
    Private m_dokumentid As String
    Private m_partnernr As String
    Private m_dokumenttyp As Integer

    ''' <summary>
    ''' Resolved identifier and folder used for the viewer command; both are filled by
    ''' Get_Cold_Data_by_Dokumentid in the Load handler, so they are still Nothing if Show_Dokument
    ''' runs before the form loads.
    ''' </summary>
    Private m_colddokumentid As String
    Private m_coldfolder As String

    Public Property PrintIt() As Boolean
        Get
            Return m_print
        End Get
        Set(ByVal Value As Boolean)
            m_print = Value
        End Set
    End Property

    Public Property UVMZVDokumenttyp() As String
        Get
            Return m_uvmzvdokumenttyp
        End Get
        Set(ByVal Value As String)
            m_uvmzvdokumenttyp = Value
        End Set
    End Property
    Public Property belegart() As String
        Get
            Return m_belegart
        End Get
        Set(ByVal Value As String)
            m_belegart = Value
        End Set
    End Property
    Public Property Auftragnr() As String
        Get
            Return m_auftragnr
        End Get
        Set(ByVal Value As String)
            m_auftragnr = Value
        End Set
    End Property

    Public Property Erstellungsdatum() As String
        Get
            Return m_erstellungsdatum
        End Get
        Set(ByVal Value As String)
            m_erstellungsdatum = Value
        End Set
    End Property

    Public Property Colddokumentid() As String
        Get
            Return m_scolddokumentid
        End Get
        Set(ByVal Value As String)
            m_scolddokumentid = Value
        End Set
    End Property

    Public Property DokumentId() As String
        Get
            Return m_dokumentid
        End Get
        Set(ByVal Value As String)
            m_dokumentid = Value
        End Set
    End Property

    Public Property PartnerNr() As String
        Get
            Return m_partnernr
        End Get
        Set(ByVal Value As String)
            m_partnernr = Value
        End Set
    End Property

    Public Property Dokumenttyp() As Integer
        Get
            Return m_dokumenttyp
        End Get
        Set(ByVal Value As Integer)
            m_dokumenttyp = Value
        End Set
    End Property

    Private server As Object
    Private user As Object
    Private pw As Object
    Private xnumdocs As Object
    Private xnumfields As Object
    Private xname As String
    Private i As Object
    Private v1 As Object
    Private v2 As Object
    Private numservers As Object
    ''' <summary>
    ''' ret decides whether toolbar button 1 advances the page and what setsuchfeldstring2 returns.
    ''' </summary>
    Private rc As Short
    Private ret As Short
    Private tmp As Object
    Private posvscroll As Integer = 0
    Private poshscroll As Integer = 0
    ''' <summary>
    ''' Scroll bars created with the form; WithEvents wires their ValueChanged handlers further
    ''' down.
    ''' </summary>
    Private WithEvents hscrol As New System.Windows.Forms.HScrollBar()
    Private WithEvents vscrol As New System.Windows.Forms.VScrollBar()
    Private m_currentpage As Integer
    Private irotate As Integer = 0
    ''' <summary>
    ''' Also used as the declared size of the VarChar parameters sent to both stored procedures.
    ''' </summary>
    Private Const STRING_BUFFER_LENGTH As Integer = 255
    Private WindowArray As New System.Collections.ArrayList()
    Public ZoomFactor As Short = 100
    Public OwnerData As Object
    Public KeyData As Object

    Private txtuser As String = ""
    Private txtdatetime As String = ""
    Private txttext As String = ""
    Private page As Object
    Private publ As Object
    Private copied As Object
    Private numnote As Object

    ''' <summary>
    ''' Filled by get_annotations with eight values per row: index, text, datetime, user, page,
    ''' publ, copied and an empty string.
    ''' </summary>
    Private notes As New DataTable  'Datatable for notes

    Private m_docnotfound As Boolean

    Private numpages As Integer = 1
    Private curpage As Integer = 1

    ''' <summary>
    ''' Must be set before the form loads, since both lookup functions build their connection from
    ''' it.
    ''' </summary>
    Public Connectionstring As String
    Private suchfeldstring1 As String = ""
    Private suchfeldstring2 As String = ""
    Public Property CurrentPage() As Integer
        Get
            Return (m_currentpage)
        End Get
        Set(ByVal Value As Integer)
            m_currentpage = Value
        End Set
    End Property

    Public Property DocNotFound() As Boolean
        Get
            Return (m_docnotfound)
        End Get
        Set(ByVal Value As Boolean)
            m_docnotfound = Value
        End Set
    End Property

    ''' <summary>
    ''' Looks up the folder (column 0) and document identifier (column 1) for DokumentId. A
    ''' non-empty Colddokumentid property wins over column 1. With no rows, the folder falls back to
    ''' a fixed default name and the identifier to the property value. Any failure is rethrown with
    ''' the procedure name prefixed, which aborts the Load handler.
    ''' </summary>
    Private Function Get_Cold_Data_by_Dokumentid()
        Dim sqlcomd As New System.Data.SqlClient.SqlCommand
        Dim sqlcon As New System.Data.SqlClient.SqlConnection(Connectionstring)

        sqlcomd.CommandText = "dbo.sp_get_coldfolder_by_documentid"
        sqlcomd.CommandType = CommandType.StoredProcedure

        Dim dt As New DataTable
        Dim da As New System.Data.SqlClient.SqlDataAdapter(sqlcomd)

        Try
            sqlcomd.Connection = sqlcon
            ' Fill opens and closes the connection itself, so no explicit Open is needed.
            sqlcomd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dokumentid", SqlDbType.VarChar, STRING_BUFFER_LENGTH, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, Me.DokumentId))
            da.Fill(dt)
            ' In VB string comparison an unassigned (Nothing) property also equals "", so a caller
            ' who never set Colddokumentid gets the looked-up value.
            If Colddokumentid = "" AndAlso dt.Rows.Count > 0 Then
                m_colddokumentid = dt.Rows(0).Item(1)
            Else
                m_colddokumentid = Colddokumentid
            End If

            If dt.Rows.Count = 0 Then
                m_coldfolder = "WELVITIX Kundenoutput AGI-OMS für EDOKA User"
            Else
                m_coldfolder = dt.Rows(0).Item(0)
            End If

        Catch ex As System.Exception
            Throw New System.Exception("Get_Cold_Folder :" & sqlcomd.CommandText & "::Error occured." & ex.Message, ex)
        Finally
            sqlcomd.Dispose()
            da.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Variant keyed by Dokumenttyp that sets only the folder. With no matching rows, Rows(0)
    ''' throws, and the error is rethrown wrapped like in the other lookup.
    ''' </summary>
    Private Function Get_Cold_Data_by_Dokumenttyp()
        Dim sqlcomd As New System.Data.SqlClient.SqlCommand
        Dim sqlcon As New System.Data.SqlClient.SqlConnection(Connectionstring)

        sqlcomd.CommandText = "dbo.sp_get_coldfolder_by_documenttyp"
        sqlcomd.CommandType = CommandType.StoredProcedure

        Dim dt As New DataTable
        Dim da As New System.Data.SqlClient.SqlDataAdapter(sqlcomd)

        Try
            sqlcomd.Connection = sqlcon
            ' The integer Dokumenttyp is sent as a VarChar parameter, so the server receives its
            ' text form.
            sqlcomd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dokumenttyp", SqlDbType.VarChar, STRING_BUFFER_LENGTH, ParameterDirection.Input, True, 10, 0, "", DataRowVersion.Proposed, Me.Dokumenttyp))
            da.Fill(dt)
            m_coldfolder = dt.Rows(0).Item(0)
        Catch ex As System.Exception
            Throw New System.Exception("Get_Cold_Folder :" & sqlcomd.CommandText & "::Error occured." & ex.Message, ex)
        Finally
            sqlcomd.Dispose()
            da.Dispose()

        End Try
    End Function
    ''' <summary>
    ''' Builds the viewer command line from several sources. The /e, /S, /U and /P switches come
    ''' from the first row of Applikationsdaten. The /f folder and /d identifier come from the
    ''' form's resolved fields, and /t comes from Erstellungsdatum. Shell starts the process without
    ''' waiting, so True means only that the launch raised no exception, not that the viewer found
    ''' the document.
    ''' </summary>
    Public Function Show_Dokument(ByVal folder As String, ByVal dokumentid As String) As Boolean
        Dim erg As Boolean = True


        'get document information to startup OLView
        Try
            ' A missing row or column in Applikationsdaten throws here and is reported as False.
            Dim mycmd As String = coldstarter + " /e " + Applikationsdaten.Rows(0).Item("coldgui") + " /S " + Applikationsdaten.Rows(0).Item("coldsystem") + " /U " + Applikationsdaten.Rows(0).Item("colduser") + " /P " + Applikationsdaten.Rows(0).Item("coldpassword") + " /f " + Me.m_coldfolder + " /d " + Me.m_colddokumentid + " /t " + Me.Erstellungsdatum
            Shell(mycmd, AppWinStyle.Hide)

        Catch ex As System.Exception
            erg = False
        End Try
        Return erg
    End Function
    ''' <summary>
    ''' Order matters: the lookup must run first, because both the date parsing and Show_Dokument
    ''' read m_colddokumentid and m_coldfolder. A lookup exception is not caught in this handler.
    ''' </summary>
    Private Sub frmcoldview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Get_Cold_Data_by_Dokumentid()

        'check date on document to set direct showing of document or deferred
        Show_Direkt = True
        Dim doctime As String
        Try
            ' For identifiers starting with SCA in any letter case, the last 17 characters are
            ' taken and their first 14 kept, dropping the final 3. Other identifiers use their
            ' last 14 characters directly. Example: an SCA identifier ending in yyyyMMddhhmmssXYZ
            ' gives doctime yyyyMMddhhmmss.
            If UCase(Strings.Left(m_colddokumentid, 3)) = "SCA" Then
                doctime = Strings.Right(m_colddokumentid, 17)
                doctime = Strings.Left(doctime, 14)
            Else
                doctime = Strings.Right(m_colddokumentid, 14)
            End If
            ' Characters 1-4, 5-6 and 7-8 give year, month and day. They are joined as
            ' year.month.day and turned into a Date by VB's implicit string conversion. A
            ' malformed identifier makes that conversion throw; the catch only records the
            ' identifier, and loading continues to the launch.
            Dim mydoctime As String = Strings.Left(doctime, 4)
            Dim mydocmonth As String = Mid(doctime, 5, 2)
            Dim mydocday As String = Mid(doctime, 7, 2)
            Dim doctimestamp As Date = mydoctime & "." & mydocmonth & "." & mydocday
            Dim mydocdate As Date = doctimestamp.Date
            ' The cutoff is this moment minus one day, so a document dated today counts as later
            ' and one dated yesterday does not; either branch sets Show_Direkt True.
            Dim enddate As Date = DateAdd(DateInterval.Day, -1, Now())
            If mydocdate > enddate Then
                Show_Direkt = True
            Else
                Show_Direkt = True
            End If
        Catch ex As System.Exception
            doctime = Me.Colddokumentid
        End Try

        'hier nur generell Dokument anzeigen
        If Not Show_Dokument(m_coldfolder, m_colddokumentid) Then
            Me.DocNotFound = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the note rows and the note counter labels. Each row takes the loop index, the
    ''' current txttext, txtdatetime and txtuser fields, and page, publ and copied.
    ''' </summary>
    Public Function get_annotations()

        Dim x As Integer

        Dim rows As System.Data.DataRowCollection = notes.Rows
        Dim newrow() As Object
        Dim foundrows() As Data.DataRow

        ReDim newrow(7)
        ' numnote is reset to Nothing, which late binding treats as zero. The loop below therefore
        ' runs no times, and the else branch hides NoteCount and NoteLabel.
        numnote = Nothing
        For x = 0 To numnote - 1
            page = Nothing
            publ = Nothing
            copied = Nothing
            newrow(0) = x
            newrow(1) = Me.txttext
            newrow(3) = Me.txtuser
            newrow(2) = Me.txtdatetime
            newrow(4) = page
            newrow(5) = publ
            newrow(6) = copied
            newrow(7) = ""
            notes.Rows.Add(newrow)

        Next
        If numnote > 0 Then
            NoteCount.Text = numnote.ToString
            NoteCount.Visible = True
            NoteLabel.Visible = True
        Else
            NoteCount.Visible = False
            NoteLabel.Visible = False
        End If

    End Function

    ''' <summary>
    ''' Dispatches on the clicked button's position in the toolbar: 0 closes the form, 1 advances
    ''' CurrentPage only when ret is nonzero, and the other listed positions do nothing.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case ToolBar1.Buttons.IndexOf(e.Button)
            Case 0
                Me.Close()
            Case 1
                If ret <> 0 Then
                    Me.CurrentPage = Me.CurrentPage + 1
                End If
            Case 2
            Case 3
            Case 4
            Case 5
            Case 7
            Case 10
            Case 9
        End Select
    End Sub
    Public Sub PrintDocumentPages()

    End Sub
    Private Function Get_Folder_Documents(ByVal Folder As String) As Boolean

    End Function

    Private Sub vscrol_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vscrol.ValueChanged
        ' the value changed for the vertical scroll bar.
    End Sub

    Private Sub hscrol_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hscrol.ValueChanged
        ' the value changed for the horizontal scroll bar.
    End Sub

    Private Sub frmcoldview_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps lblpages aligned against the toolbar's right edge as the form is resized.
        lblpages.Left = ToolBar1.Width - lblpages.Width
    End Sub

    ''' <summary>
    ''' Kills every process with the given name, one at a time; the name has no .exe extension, as
    ''' GetProcessesByName expects. After each kill it waits 200 ms and queries again, so a process
    ''' still shutting down is seen again on the next pass. Any exception ends the loop silently.
    ''' </summary>
    Private Sub killtask(ByVal application As String)
        Try
            Dim prs() As System.Diagnostics.Process

            prs = System.Diagnostics.Process.GetProcessesByName(application)

            While prs.Length > 0
                prs(0).Kill()
                System.Threading.Thread.Sleep(200)

                prs = System.Diagnostics.Process.GetProcessesByName(application)
            End While
        Catch
        Finally
        End Try
    End Sub

    Private Function setsuchfeldstring(ByVal feld As String, ByVal wert As String) As Boolean
    End Function

    Private Function Cold_Functions(ByVal fnkt As Integer, ByVal folder As String) As Boolean
    End Function


    Private Function Return_Searchdata(ByVal rettable As DataTable)
    End Function

    Public Function frmSuchform_Freitextsuche(ByVal suchdaten As DataTable, ByVal suchstring As String, ByVal datenbestand As String) As DataTable

    End Function

    ''' <summary>
    ''' Maps an operator name to a numeric code: for example, "=" gives 1, "&gt;=" gives 6,
    ''' "zwischen" gives 7 and "nicht zwischen" gives 8. Unknown names fall back to 1, like "=". The
    ''' return value depends only on ret: True when it is 0.
    ''' </summary>
    Private Function setsuchfeldstring2(ByVal feld As String, ByVal wert As String, ByVal wert2 As String, ByVal [Operator] As String) As Boolean
        Dim result As Integer

        Select Case [Operator]
            Case "zwischen"
                result = 7
            Case "="
                result = 1
            Case "<>"
                result = 2
            Case "<"
                result = 3
            Case "<="
                result = 4
            Case ">"
                result = 5
            Case ">="
                result = 6
            Case "wie"
                result = 11
            Case "nicht wie"
                result = 12
            Case "nicht zwischen"
                result = 8
            Case "nicht in"
                result = 10
            Case "in"
                result = 9
            Case Else
                result = 1
        End Select

        If ret <> 0 Then
            Return False
        Else
            Return True
        End If

    End Function

End Class
