Imports System.Threading

''' <summary>
''' Starts the program once for the whole test run as the user starts it (My application, main
''' form Form1 on its own UI thread) and drives it from the test thread: actions run on the UI
''' thread, message boxes are answered and their texts kept, other dialogs get the test's handler.
''' </summary>
Public Module Aplikacja
    Public Okno As Form1
    Public ReadOnly Komunikaty As New List(Of String)
    Public ReadOnly Odpowiedzi As New Queue(Of DialogResult)
    Private ReadOnly ObslugaOkien As New Dictionary(Of Type, Action(Of Form))
    Private WatekUI As Thread
    Public ReadOnly PlikKonfiguracji As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ProfileGT.cfg")
    Public ReadOnly Serwer As String = If(Environment.GetEnvironmentVariable("SQLSTUB_HOST"), "127.0.0.1") & "," & If(Environment.GetEnvironmentVariable("SQLSTUB_PORT"), "14330")
    Public ReadOnly Login As String = If(Environment.GetEnvironmentVariable("SQLSTUB_LOGIN"), "sa")
    Public ReadOnly Haslo As String = If(Environment.GetEnvironmentVariable("SQLSTUB_PASSWORD"), "Stub#Haslo1")
    Public StartBezPolaczenia As Boolean
    Public OpcjePoStarcie As Form1.opcjeEnum = -1

    ''' <summary>A connection of the test's own to a database of the stand-in.</summary>
    Public Function Polaczenie(Optional baza As String = "GT_FIRMA") As SqlConnection
        Dim conn As New SqlConnection("server=" & Serwer & ";uid=" & Login & ";pwd=" & Haslo & ";database=" & baza & ";Pooling=false")
        conn.Open()
        Return conn
    End Function

    Public Function Wartosc(sql As String, Optional baza As String = "GT_FIRMA") As Object
        Using conn = Polaczenie(baza), cmd As New SqlCommand(sql, conn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Sub Wykonaj(sql As String, Optional baza As String = "GT_FIRMA")
        Using conn = Polaczenie(baza), cmd As New SqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Lista(sql As String, Optional baza As String = "GT_FIRMA") As List(Of String)
        Dim wynik As New List(Of String)
        Using conn = Polaczenie(baza), cmd As New SqlCommand(sql, conn), r = cmd.ExecuteReader()
            While r.Read()
                wynik.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) r.GetValue(i).ToString())))
            End While
        End Using
        Return wynik
    End Function

    ''' <summary>
    ''' The first call starts the program with settings that hold a wrong password: the connection
    ''' dialog appears and is filled as a user fills it. Later calls return the running form.
    ''' </summary>
    Public Function Uruchom() As Form1
        SyncLock ObslugaOkien.Keys
            If Okno IsNot Nothing Then Return Okno
            IO.File.WriteAllText(PlikKonfiguracji, "SqlSrv=" & Serwer & vbCrLf & "SqlLogin=" & Login & vbCrLf & "SqlHaslo=zle" & vbCrLf & "SqlBaza=GT_FIRMA" & vbCrLf)
            NaOkno(Of fm_WybierzBazeSQL)(AddressOf PodajHaslo)
            WatekUI = New Thread(Sub() Call New Global.solsavo.My.MyApplication().Run(New String() {}))
            WatekUI.SetApartmentState(ApartmentState.STA)
            WatekUI.IsBackground = True
            WatekUI.Start()
            Dim watcher As New Thread(AddressOf Pilnuj) With {.IsBackground = True}
            watcher.Start()
            Dim koniec = DateTime.Now.AddSeconds(120)
            While DateTime.Now < koniec
                Dim f = Okna().OfType(Of Form1)().FirstOrDefault()
                If f IsNot Nothing AndAlso f.IsHandleCreated AndAlso Form1.loaded Then
                    Okno = f
                    Exit While
                End If
                Thread.Sleep(100)
            End While
            If Okno Is Nothing Then Throw New TimeoutException("Program nie wystartował: " & String.Join(" / ", Komunikaty))
            OpcjePoStarcie = NaUI(Function() Okno.opcje)
            Return Okno
        End SyncLock
    End Function

    Public Sub Zakoncz()
        WatekUI.Join(TimeSpan.FromSeconds(20))
    End Sub

    ''' <summary>The connection dialog at the start: the user types the right password and reads the list again.</summary>
    Private Sub PodajHaslo(f As fm_WybierzBazeSQL)
        If f.Cursor Is Cursors.WaitCursor Then
            NaOkno(Of fm_WybierzBazeSQL)(AddressOf PodajHaslo)
            Return
        End If
        StartBezPolaczenia = True
        f.ch_InnySQL.Checked = True
        f.tx_SrvHaslo.Text = Haslo
        WybierzBazeWOknie("GT_FIRMA")
        f.bt_srvLogin.PerformClick()
    End Sub

    ''' <summary>The next dialog of type T shown gets this handler (run on the UI thread).</summary>
    Public Sub NaOkno(Of T As Form)(obsluga As Action(Of T))
        SyncLock ObslugaOkien
            ObslugaOkien(GetType(T)) = Sub(f) obsluga(CType(f, T))
        End SyncLock
    End Sub

    Private Function Okna() As List(Of Form)
        For proba = 1 To 5
            Try
                Return Application.OpenForms.Cast(Of Form)().ToList()
            Catch ex As InvalidOperationException
            End Try
        Next
        Return New List(Of Form)
    End Function

    ''' <summary>
    ''' Answers the topmost message box (queued answers, else Yes) and, while none is open, hands
    ''' dialogs to their handlers.
    ''' </summary>
    Private Sub Pilnuj()
        Dim obsluzone As New HashSet(Of Form)
        Do
            Dim otwarte = Okna().Where(Function(o) o.Visible AndAlso o.IsHandleCreated).ToList()
            Dim komunikat = otwarte.LastOrDefault(Function(o) o.GetType().Name = "MessageBoxForm")
            Try
                If komunikat IsNot Nothing Then
                    If obsluzone.Add(komunikat) Then
                        komunikat.BeginInvoke(Sub()
                                                  Dim pole = komunikat.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                  SyncLock Komunikaty
                                                      Komunikaty.Add(CStr(pole.GetValue(komunikat)))
                                                      komunikat.DialogResult = If(Odpowiedzi.Count > 0, Odpowiedzi.Dequeue(), DialogResult.Yes)
                                                  End SyncLock
                                              End Sub)
                    End If
                Else
                    For Each f In otwarte
                        Dim obsluga As Action(Of Form) = Nothing
                        SyncLock ObslugaOkien
                            If ObslugaOkien.TryGetValue(f.GetType(), obsluga) Then ObslugaOkien.Remove(f.GetType())
                        End SyncLock
                        If obsluga IsNot Nothing Then
                            Dim okno = f
                            okno.BeginInvoke(Sub()
                                                 Try
                                                     obsluga(okno)
                                                 Catch ex As Exception
                                                     SyncLock Komunikaty
                                                         Komunikaty.Add(okno.GetType().Name & ": " & ex.ToString())
                                                     End SyncLock
                                                 End Try
                                             End Sub)
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
            Thread.Sleep(200)
        Loop
    End Sub

    ''' <summary>Runs the action on the UI thread and waits for it, dialogs answered meanwhile.</summary>
    Public Sub NaUI(akcja As Action)
        Dim ar = Uruchom().BeginInvoke(akcja)
        If Not ar.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(120)) Then Throw New TimeoutException("Akcja nie skończyła się: " & String.Join(" / ", Komunikaty))
        Okno.EndInvoke(ar)
    End Sub

    Public Function NaUI(Of T)(f As Func(Of T)) As T
        Dim wynik As T
        NaUI(Sub() wynik = f())
        Return wynik
    End Function

    ''' <summary>Messages shown from now on.</summary>
    Public Sub CzyscKomunikaty()
        SyncLock Komunikaty
            Komunikaty.Clear()
            Odpowiedzi.Clear()
        End SyncLock
    End Sub

    ''' <summary>A private member of the form (grids, handlers).</summary>
    Public Function Pole(Of T)(nazwa As String) As T
        Const Flagi = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static
        Dim wlasciwosc = GetType(Form1).GetProperty(nazwa, Flagi)
        If wlasciwosc IsNot Nothing Then Return CType(wlasciwosc.GetValue(Okno), T)
        Return CType(GetType(Form1).GetField(nazwa, Flagi).GetValue(Okno), T)
    End Function

    Public Sub Wywolaj(nazwa As String, ParamArray argumenty() As Object)
        GetType(Form1).GetMethod(nazwa, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(Okno, argumenty)
    End Sub
End Module

''' <summary>Steps a user takes on the main form.</summary>
Public Module Kroki
    ''' <summary>Clicks a button or menu item of Form1 by its name (on the UI thread).</summary>
    Public Sub Kliknij(nazwa As String)
        Dim element = Pole(Of Object)(nazwa)
        If TypeOf element Is Button Then CType(element, Button).PerformClick() Else CType(element, ToolStripItem).PerformClick()
    End Sub

    Public Sub WybierzPracownika(id As Integer)
        Okno.cmb_Pracownik.SelectedIndex = Form1.DtPracownicy.Rows.IndexOf(Form1.DtPracownicy.Select("uz_id=" & id)(0))
    End Sub

    Public Sub WybierzObiekt(id As Integer)
        Okno.cmb_Pracownik.SelectedIndex = Form1.DtMgx.Rows.IndexOf(Form1.DtMgx.Select("mgx_id=" & id)(0))
    End Sub

    ''' <summary>Ticks the rows of a grid's table whose column 0 holds one of the ids.</summary>
    Public Sub Zaznacz(dt As DataTable, kolumna As String, ParamArray id() As Integer)
        For Each w As DataRow In dt.Rows
            If id.Contains(CInt(w(0))) Then w(kolumna) = True
        Next
    End Sub

    ''' <summary>Selects the grid rows whose column 0 holds one of the ids.</summary>
    Public Sub ZaznaczWiersze(grid As DataGridView, ParamArray id() As Integer)
        grid.ClearSelection()
        For Each w As DataGridViewRow In grid.Rows
            If id.Contains(CInt(w.Cells(0).Value)) Then
                w.Selected = True
                grid.CurrentCell = w.Cells(grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index)
            End If
        Next
        For Each w As DataGridViewRow In grid.Rows
            w.Selected = id.Contains(CInt(w.Cells(0).Value))
        Next
    End Sub

    Public Function Ids(dt As DataTable, Optional widoczne As Boolean = False) As List(Of Integer)
        Return If(widoczne, dt.DefaultView.Cast(Of DataRowView).Select(Function(w) CInt(w(0))), dt.Rows.Cast(Of DataRow).Select(Function(w) CInt(w(0)))).OrderBy(Function(i) i).ToList()
    End Function

    Public Function IdsZBazy(sql As String, Optional baza As String = "GT_FIRMA") As List(Of Integer)
        Return Lista(sql, baza).Select(Function(s) CInt(s)).OrderBy(Function(i) i).ToList()
    End Function
End Module

Public Module OknoBazy
    ''' <summary>
    ''' The next connection dialog picks the company database `nazwa` once its list is read (a
    ''' handler that comes too early waits for the next round).
    ''' </summary>
    Public Sub WybierzBazeWOknie(nazwa As String, Optional zobaczone As Action = Nothing)
        NaOkno(Of fm_WybierzBazeSQL)(Sub(f)
                                         If f.DTPodmioty.Columns.Count = 0 OrElse f.Cursor Is Cursors.WaitCursor Then
                                             WybierzBazeWOknie(nazwa, zobaczone)
                                             Return
                                         End If
                                         If zobaczone IsNot Nothing Then zobaczone()
                                         f.cmb_BazaInsert.SelectedIndex = f.DTPodmioty.Rows.IndexOf(f.DTPodmioty.Select("pd_licEmail='" & nazwa & "'")(0))
                                         f.bt_OK.PerformClick()
                                     End Sub)
    End Sub
End Module

''' <summary>All tests share the one running program, one after another; it is ended after the last.</summary>
<CollectionDefinition("Program")>
Public Class ProgramKolekcja
    Implements ICollectionFixture(Of KoniecProgramu)
End Class

Public Class KoniecProgramu
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        If Okno Is Nothing Then Return
        Okno.zapisane = True
        Okno.BeginInvoke(Sub() Application.Exit())
        Aplikacja.Zakoncz()
    End Sub
End Class
