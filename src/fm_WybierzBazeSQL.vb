' Lets the user pick a SQL server and one of its databases, then replaces the connection held in
' Form1.MyConn2 with one opened on that database. On show, and again from bt_srvLogin, ReloadDB
' calls the shared GTPodmiotList, which scans each database on the server and fills DTPodmioty
' with one row per qualifying database. The combo box lists those rows in the same order, so bt_OK
' uses its SelectedIndex as a row index into DTPodmioty. bt_OK then stores the server details in
' MyConn2 and sets bWynik, which stays False on cancel or failure.
Imports System.Data.SqlClient
Public Class fm_WybierzBazeSQL
    ''' <summary>
    ''' Holds the rows found by GTPodmiotList, with columns Nazwa_Podmiotu, pd_Wersja, pd_licEmail,
    ''' pd_Biuro and GTWersja. The whole table object is replaced on each reload because it is
    ''' passed ByRef.
    ''' </summary>
    Public DTPodmioty As New DataTable
    ''' <summary>
    ''' True only after bt_OK has opened the new connection and switched it to the chosen database.
    ''' Cancel and every failure leave it False.
    ''' </summary>
    Public bWynik As Boolean = False

    Private Sub ch_SrvWinAuth_CheckedChanged(sender As Object, e As EventArgs) Handles ch_SrvWinAuth.CheckedChanged
        lb_SrvHaslo.Enabled = Not (ch_SrvWinAuth.Checked)
        tx_SrvHaslo.Enabled = Not (ch_SrvWinAuth.Checked)
        lb_SrvLogin.Enabled = Not (ch_SrvWinAuth.Checked)
        tx_SrvLogin.Enabled = Not (ch_SrvWinAuth.Checked)
        ' Clearing both boxes under Windows authentication means bt_OK later stores empty SqlLogin
        ' and SqlHaslo values in MyConn2.
        If ch_SrvWinAuth.Checked Then
            tx_SrvHaslo.Text = ""
            tx_SrvLogin.Text = ""
        End If
    End Sub

    Private Sub ch_InnySQL_CheckedChanged(sender As Object, e As EventArgs) Handles ch_InnySQL.CheckedChanged
        PanelSQL.Visible = ch_InnySQL.Checked
    End Sub

    Private Sub bt_OK_Click(sender As Object, e As EventArgs) Handles bt_OK.Click
        ' The current connection is kept so it can be closed after the new one succeeds, or put
        ' back if anything fails.
        Dim StareSqlConn As SqlConnection = Form1.MyConn2?.SqlConn
        Try
            ' This check runs inside the Try. With no selection, SelectedIndex is -1, Rows(-1)
            ' throws, and the catch shows the connection error while leaving MyConn2 unchanged.
            ' Databases whose GTWersja is below 5800 are refused before any connection is made.
            If DTPodmioty.Rows(cmb_BazaInsert.SelectedIndex).Item("GTWersja") < 5800 Then
                blad("Wybrana baza danych jest w zbyt starej wersji GT", Nothing, Nothing, Nothing)
                Return
            End If

            ' Connects to master first with a 60 second timeout. The credentials come from the
            ' text boxes, or SSPI when ch_SrvWinAuth is checked.
            Form1.MyConn2.SqlConn = New System.Data.SqlClient.SqlConnection("server=" & NameConnStr(tx_SrvSQL.Text) & ";" & IIf(ch_SrvWinAuth.Checked, "Integrated Security=SSPI", "uid=" & NameConnStr(tx_SrvLogin.Text) & ";pwd=" & NameConnStr(tx_SrvHaslo.Text)) & ";Connection Timeout=60;database=master")
            Form1.MyConn2.SqlConn.Open()
            ' pd_licEmail holds the SQL database name that GTPodmiotList stores for each row. If
            ' ChangeDatabase throws, the new connection is closed, the old one is put back and
            ' bWynik and InitOK stay False.
            Form1.MyConn2.SqlConn.ChangeDatabase(DTPodmioty.Rows(cmb_BazaInsert.SelectedIndex).Item("pd_licEmail"))
            ' The old connection is closed only once the new one has opened and switched
            ' databases.
            If StareSqlConn IsNot Nothing Then StareSqlConn.Close()
            bWynik = True

            Form1.MyConn2.SqlBaza = DTPodmioty.Rows(cmb_BazaInsert.SelectedIndex).Item("pd_licEmail")
            Form1.MyConn2.GTWersja = DTPodmioty.Rows(cmb_BazaInsert.SelectedIndex).Item("GTWersja")
            Form1.MyConn2.GTNazwaPodmiotu = cmb_BazaInsert.Text
            Form1.MyConn2.SqlSrv = tx_SrvSQL.Text
            Form1.MyConn2.SqlLogin = tx_SrvLogin.Text
            Form1.MyConn2.SqlHaslo = tx_SrvHaslo.Text
            Form1.MyConn2.WinAuth = ch_SrvWinAuth.Checked

            Form1.MyConn2.InitOK = True

        Catch ex As Exception
            If Form1.MyConn2?.SqlConn IsNot StareSqlConn Then Form1.MyConn2.SqlConn.Dispose() : Form1.MyConn2.SqlConn = StareSqlConn
            blad("~Błąd uzyskania połaczenia z bazą danych.", ex, Nothing, Nothing)
            Return
        End Try
        Me.Close()
    End Sub

    Private Sub bt_Anuluj_Click(sender As Object, e As EventArgs) Handles bt_Anuluj.Click
        ' MyConn2 is left untouched on cancel.
        bWynik = False
        Me.Close()
    End Sub

    Private Sub bt_srvLogin_Click(sender As Object, e As EventArgs) Handles bt_srvLogin.Click
        ReloadDB()
    End Sub

    ''' <summary>
    ''' Returns False on a connection failure, a SQL version below 10, an unreadable version, or a
    ''' failed database list. With PokazBlad set, each of these cases shows a message, except
    ''' exceptions caught at the outer catch. lDtPodmioty is emptied of rows and columns first, so a
    ''' caller sees an empty table when nothing qualifies.
    ''' </summary>
    Public Shared Function GTPodmiotList(ByVal PokazBlad As Boolean, ByVal sqlNazwa As String, ByVal sqlLogin As String, ByVal sqlHaslo As String, ByVal sqlWinAuth As Boolean, ByVal CzyNavireo As Boolean, ByRef lDtPodmioty As DataTable, ByVal lProgresBar As ToolStripProgressBar, lLabelBar As ToolStripLabel, lStatusStrip As StatusStrip, MeForm As Form, DodajInfoWersjaSQLStatusLabel As Boolean) As Boolean
        Dim DTInfo As New DataTable
        Dim DTBazySQL As New DataTable
        Dim sqlComm As String
        Dim wersjaSQL As Decimal = 0
        MeForm.Cursor = Cursors.WaitCursor
        lDtPodmioty.Clear()
        lDtPodmioty.Rows.Clear()
        lDtPodmioty.Columns.Clear()

        If lLabelBar IsNot Nothing Then
            lLabelBar.Text = " Czytam listę baz"
        End If

        Dim IntIndex As Integer
        Dim wersjasqltxt As String

        Try
            ' Uses short timeouts, 5 seconds here and for the query below, so an unreachable
            ' server fails fast.
            Dim mcnConnect As New SqlConnection("server=" & NameConnStr(sqlNazwa) & ";" & IIf(sqlWinAuth, "Integrated Security=SSPI", "uid=" & NameConnStr(sqlLogin) & ";pwd=" & NameConnStr(sqlHaslo)) & ";Connection Timeout=5;database=master")

            If Not sql_Select(mcnConnect, True, DTInfo, "SELECT  @@version as wersjatxt, SERVERPROPERTY('productversion') as numer, SERVERPROPERTY ('productlevel') as sp, SERVERPROPERTY ('edition') as wersja", Nothing, Nothing, 5, Nothing) Then
                If PokazBlad Then
                    blad("Błąd połaczenia z SQL", Nothing, Nothing, Nothing)
                End If
                If lLabelBar IsNot Nothing Then
                    lLabelBar.Text = "Błąd połaczenia z SQL"
                End If
                MeForm.Cursor = Cursors.Default
                Return False
            End If
            wersjasqltxt = ""
            If DTInfo.Rows.Count = 1 Then
                ' Keeps only the first line of @@version, strips CR and LF, and appends the
                ' product level and edition.
                wersjasqltxt = DTInfo.Rows(0).Item("wersjatxt").ToString.Split(CChar(vbLf))(0).Replace(vbCr, "").Replace(vbLf, "") + "  Service Pack: " + DTInfo.Rows(0).Item("sp") + "  wersja: " + DTInfo.Rows(0).Item("wersja")
                ' The first four characters of productversion become a Decimal, with the dot
                ' turned into a comma and parsed as Polish, whose decimal separator is a comma:
                ' "10.50.1600.1" gives "10,5", which is 10.5, and "9.00.5000" gives 9, which is
                ' rejected.
                Dim WersjaTmp As String = Strings.Left(DTInfo.Rows(0).Item("numer"), 4).Replace(".", ",")

                If IsNumeric(WersjaTmp) AndAlso Decimal.TryParse(WersjaTmp, Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("pl-PL"), wersjaSQL) Then
                    ' Example: 10.5 passes, while 9 is rejected and all pools are cleared.
                    If wersjaSQL < 10 Then
                        If PokazBlad Then
                            blad("Program nie obsługuje wersji SQL niższej niż 2008", Nothing, Nothing, Nothing)
                        End If
                        mcnConnect.Close()
                        MeForm.Cursor = Cursors.Default
                        System.Data.SqlClient.SqlConnection.ClearAllPools()
                        If lLabelBar IsNot Nothing Then
                            lLabelBar.Text = "Program nie obsługuje wersji SQL niższej niż 2008"
                        End If
                        If lProgresBar IsNot Nothing Then
                            lProgresBar.Visible = False
                        End If
                        If lProgresBar IsNot Nothing Then
                            lProgresBar.Value = 0
                        End If
                        Return False
                    End If
                Else
                    If PokazBlad Then
                        blad("Błąd odczytania wersji SQL.", Nothing, Nothing, Nothing)
                    End If
                    If lLabelBar IsNot Nothing Then
                        lLabelBar.Text = "Błąd odczytania wersji SQL."
                    End If
                    MeForm.Cursor = Cursors.Default
                    Return False
                End If
            End If

            If lLabelBar IsNot Nothing Then
                lLabelBar.Text = "Połączono z SQL  " + wersjasqltxt
            End If

            lDtPodmioty.Clear()
            Dim OK As Boolean
            ' Lists all databases on the server by name, with a 300 second command timeout. DbSize
            ' and DbSizeUnallocated are empty placeholder columns.
            OK = sql_Select(mcnConnect, True, DTBazySQL, "SELECT name, dbid, databasepropertyex( name, 'Status' ) as Status ,cast(isnull(nullif(databasepropertyex(name, 'IsAutoClose'), 0),0) as int) as AutoClose, '' as DbSize, '' as DbSizeUnallocated " +
                                        "FROM master.dbo.sysdatabases" +
                                        " ORDER by name", Nothing, Nothing, 300, Nothing)

            mcnConnect.Close()
            mcnConnect.Dispose()
            ' Clears the pool for this connection string so the server is not left holding idle
            ' pooled connections.
            SqlClient.SqlConnection.ClearPool(mcnConnect)


            If Not OK Then
                If PokazBlad Then
                    blad("~Błąd pobierania listy baz SQL", Nothing, Nothing, Nothing)
                End If
                If lLabelBar IsNot Nothing Then
                    lLabelBar.Text = " Błąd pobierania listy baz SQL. "
                End If
                MeForm.Cursor = Cursors.Default
                Return False
            End If

        Catch ex As Exception
            MeForm.Cursor = Cursors.Default
            Return False
        End Try

        If lProgresBar IsNot Nothing Then
            lProgresBar.Visible = True
        End If
        If lProgresBar IsNot Nothing Then
            lProgresBar.Value = 0
        End If
        ' Repaints the form and processes pending events before the long per-database loop.
        MeForm.Refresh()
        System.Windows.Forms.Application.DoEvents()
        Dim isFirst As Boolean
        isFirst = True
        IntIndex = 0
        Dim xTotal As Integer = DTBazySQL.Rows.Count

        ' The query returns rows only if the database has an extended property inspdm with value
        ' true, or inspdmQuattro when CzyNavireo is set. It then cross joins the nazwa and wer
        ' properties, and pd_licEmail and GTWersja start as placeholders filled in below.
        sqlComm = "if Exists(select value from sys.extended_properties where class_desc = 'DATABASE' AND (name = 'inspdm'" + _
                                                If(CzyNavireo, " Or name = 'inspdmQuattro'", "") + _
                                                ") AND LTrim(RTrim(CAST(value As varchar))) = 'true') " & Environment.NewLine
        sqlComm += "  SELECT A.value as Nazwa_Podmiotu, B.value as pd_Wersja, '' as pd_licEmail, CAST (0 as bit) as pd_Biuro, CAST (0 as int) as GTWersja" & _
                    " FROM (select value from sys.extended_properties where class_desc = 'DATABASE' and name = 'nazwa') A" & _
                    " INNER JOIN (select value from sys.extended_properties where class_desc = 'DATABASE' and name = 'wer') as B ON 1=1 " & Environment.NewLine


        For Each BazaSQL As DataRow In DTBazySQL.Rows
            Try
                If Not IsDBNull(BazaSQL(0)) Then
                    If lProgresBar IsNot Nothing Then
                        ' Example: the fourth named database of 12 shows 3/12*100 = 25. IntIndex
                        ' counts only rows with a name, while xTotal counts all rows, and the
                        ' value is capped at 100.
                        lProgresBar.Value = If(Int(CDbl(IntIndex) / CDbl(xTotal) * 100) > 100, 100, Int(CDbl(IntIndex) / CDbl(xTotal) * 100))
                    End If
                    If lLabelBar IsNot Nothing Then
                        lLabelBar.Text = " Czytam listę baz (" + BazaSQL(0).ToString.Trim + ")"
                    End If
                    If lStatusStrip IsNot Nothing Then
                        lStatusStrip.Refresh()
                    End If
                    System.Windows.Forms.Application.DoEvents()
                    IntIndex += 1
                    ' A new connection is opened for each database. Databases that cannot be
                    ' opened throw, and the empty catch below skips them; Using closes it then too.
                    Using mcnConnect As New SqlConnection("server=" & NameConnStr(sqlNazwa) & ";" & IIf(sqlWinAuth, "Integrated Security=SSPI", "uid=" & NameConnStr(sqlLogin) & ";pwd=" & NameConnStr(sqlHaslo)) & ";Connection Timeout=60;database=master")
                    mcnConnect.Open()
                    mcnConnect.ChangeDatabase(BazaSQL(0).ToString)
                    If sql_Select(mcnConnect, True, DTInfo, sqlComm, Nothing, Nothing, 60, Nothing) = True Then
                        If DTInfo.Rows.Count >= 1 Then
                            If Not IsDBNull(DTInfo.Rows(0).Item("pd_Wersja")) Then
                                ' Only databases whose pd_Wersja gives a positive WersjaGT result
                                ' are kept. That result becomes the GTWersja column used by bt_OK.
                                If WersjaGT(DTInfo.Rows(0).Item("pd_Wersja")) > 0 Then
                                    DTInfo.Rows(0).Item("GTWersja") = WersjaGT(DTInfo.Rows(0).Item("pd_Wersja"))
                                    If isFirst Then
                                        ' The first hit's copy supplies the column layout,
                                        ' replacing the caller's table object. Later hits are
                                        ' imported into it.
                                        lDtPodmioty = DTInfo.Copy
                                        isFirst = False
                                    Else
                                        Try
                                            lDtPodmioty.ImportRow(DTInfo.Rows(0))
                                        Catch ex As Exception

                                        End Try
                                    End If
                                    ' Overwrites the empty pd_licEmail placeholder with the
                                    ' database name, which bt_OK later passes to ChangeDatabase.
                                    lDtPodmioty.Rows(lDtPodmioty.Rows.Count - 1).Item("pd_licEmail") = BazaSQL(0)
                                End If
                            End If
                        End If
                    End If
                    mcnConnect.Close()
                    System.Data.SqlClient.SqlConnection.ClearPool(mcnConnect)
                    End Using
                End If
            Catch ex As Exception
            End Try
        Next
        If lProgresBar IsNot Nothing Then
            lProgresBar.Visible = False
        End If
        If lLabelBar IsNot Nothing Then
            ' The SQL version text is shown only when DodajInfoWersjaSQLStatusLabel is True.
            lLabelBar.Text = "Połączono z SQL  " + If(DodajInfoWersjaSQLStatusLabel, wersjasqltxt, "")
        End If
        MeForm.Cursor = Cursors.Default
        System.Data.SqlClient.SqlConnection.ClearAllPools()
        Return True
    End Function

    Private Sub fm_WybierzBazeSQL_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Prefills from MyConn2 once it has been initialised, otherwise from Form1.Myconn.
        If Form1.MyConn2 IsNot Nothing AndAlso Form1.MyConn2.InitOK Then
            tx_SrvHaslo.Text = Form1.MyConn2.SqlHaslo
            tx_SrvLogin.Text = Form1.MyConn2.SqlLogin
            tx_SrvSQL.Text = Form1.MyConn2.SqlSrv
            ch_SrvWinAuth.Checked = Form1.MyConn2.WinAuth
        Else
            tx_SrvHaslo.Text = Form1.Myconn.SqlHaslo
            tx_SrvLogin.Text = Form1.Myconn.SqlLogin
            tx_SrvSQL.Text = Form1.Myconn.SqlSrv
            ch_SrvWinAuth.Checked = Form1.Myconn.WinAuth
        End If

        ReloadDB()
    End Sub

    Private Function ReloadDB() As Boolean
        ' The combo is emptied even if the reload fails, so a failed load leaves no selectable
        ' database.
        cmb_BazaInsert.Items.Clear()
        Dim OK As Boolean
        ' Shows errors, includes the inspdmQuattro property, and leaves the SQL version out of the
        ' final status label.
        OK = GTPodmiotList(True, tx_SrvSQL.Text, tx_SrvLogin.Text, tx_SrvHaslo.Text, ch_SrvWinAuth.Checked, True, DTPodmioty, ss_pg, ss_label, SS1, Me, False)
        If OK Then
            For Each Podmiot As DataRow In DTPodmioty.Rows
                cmb_BazaInsert.Items.Add(Podmiot.Item("Nazwa_Podmiotu"))
            Next
            ' Opens the list right away so the user can pick a database.
            cmb_BazaInsert.DroppedDown = True
        End If
        Return OK
    End Function
End Class
