Imports System.Data.SqlClient

' Menu wyboru wielu opcji (z zapytania: id, tekst) otwierane z LinkLabel.
Public Class Wybor_Opcji

    ''' <summary>
    ''' Set by Init and cleared by Zakoncz. Odswiez writes the selection text into it.
    ''' </summary>
    Private lk As LinkLabel
    Private ttip As ToolTip
    ''' <summary>
    ''' The check margin shows each item's Checked state, and the image margin is hidden.
    ''' </summary>
    Private ReadOnly mnu As New ContextMenuStrip With {.ShowCheckMargin = True, .ShowImageMargin = False}
    ''' <summary>
    ''' Holds only the id items, including "(brak)", but not the title, separator or the "dowolny"
    ''' item. Each Tag holds an Integer id that is read back by ZaznaczoneID and Pozycja.
    ''' </summary>
    Private ReadOnly opcje As New List(Of ToolStripMenuItem)
    ''' <summary>
    ''' Run only after user clicks, never by ZaznaczID or OdZnaczID. Init clears this list through
    ''' Zakoncz, so procedures must be added after Init.
    ''' </summary>
    Private ReadOnly procedury As New List(Of Action)
    ''' <summary>
    ''' Not part of opcje. Odswiez sets its Checked state to whether every option is checked.
    ''' </summary>
    Private itDowolny As ToolStripMenuItem
    ''' <summary>
    ''' Also present in opcje, with id 0.
    ''' </summary>
    Private itBrak As ToolStripMenuItem
    Private sTekstDowolny As String
    Private bPodpowiedz As Boolean
    Private bTylkoOdczyt As Boolean

    Public Sub New()
        ' Attached once per instance and kept across repeated Init calls, because Zakoncz never
        ' removes it.
        AddHandler mnu.Closing, AddressOf mnu_Closing
    End Sub

    ' Menu (tytuł i separator gdy Tytul niepusty, "(brak)", "dowolny", opcje); PerformClick na pozycji = klik użytkownika.
    Public ReadOnly Property Menu As ContextMenuStrip
        Get
            Return mnu
        End Get
    End Property

    ' Id zaznaczonych opcji (w kolejności menu, bez "dowolny").
    Public ReadOnly Property ZaznaczoneID As Integer()
        Get
            ' The list includes 0 when "(brak)" is checked.
            Return opcje.Where(Function(i) i.Checked).Select(Function(i) CInt(i.Tag)).ToArray
        End Get
    End Property

    ' Zaznaczone id złączone przecinkiem.
    Public ReadOnly Property ZaznaczoneIdStrToSplit As String
        Get
            ' Example: ids 3 and 5 checked give "3,5", and none gives "".
            Return String.Join(",", ZaznaczoneID)
        End Get
    End Property

    ' True gdy opcja "(brak)" (id 0) istnieje i jest zaznaczona.
    Public ReadOnly Property IsBrakChecked As Boolean
        Get
            Return itBrak IsNot Nothing AndAlso itBrak.Checked
        End Get
    End Property

    ' Wypełnia menu z sql (+DtDodatkowe) i podpina link; False gdy zapytanie się nie powiodło.
    Public Function Init(link As LinkLabel, Tytul As String, conn As SqlConnection, sql As String, ZBrakiem As Boolean, ZDowolnym As Boolean, TekstDowolny As String, PokazPodpowiedz As Boolean, tip As ToolTip, DtDodatkowe As DataTable, TylkoOdczyt As Boolean) As Boolean
        Dim dt As DataTable = Nothing
        ' This runs first, so each Init replaces all items, unhooks the previous link and drops
        ' registered procedures. If Init then fails, the menu is left empty and unbound.
        Zakoncz()
        If link Is Nothing Then Return False
        If Not sql_Select(conn, True, dt, sql, "Błąd odczytu listy opcji" & If(String.IsNullOrEmpty(Tytul), "", ": " & Tytul)) Then Return False
        lk = link
        ttip = tip
        bPodpowiedz = PokazPodpowiedz
        bTylkoOdczyt = TylkoOdczyt
        sTekstDowolny = TekstDowolny
        If Not String.IsNullOrEmpty(Tytul) Then
            mnu.Items.Add(New ToolStripMenuItem(Tytul) With {.Enabled = False})
            mnu.Items.Add(New ToolStripSeparator)
        End If
        ' "(brak)" is added before the query rows, so a query row with id 0 is skipped as a
        ' duplicate by NowaPozycja.
        If ZBrakiem Then itBrak = NowaPozycja(0, "(brak)")
        If ZDowolnym Then
            itDowolny = New ToolStripMenuItem(If(String.IsNullOrEmpty(TekstDowolny), "(wszystkie)", TekstDowolny)) With {.CheckOnClick = Not bTylkoOdczyt}
            AddHandler itDowolny.Click, AddressOf Pozycja_Click
            mnu.Items.Add(itDowolny)
        End If
        Try
            ' Query rows come first, then DtDodatkowe, and across both the first item for an id
            ' wins. Column 0 is the id and column 1 the text, and the id doubles as the text in a
            ' one-column table. A NULL id skips the row, a NULL text gives "", and a non-integer
            ' id throws and resets everything through Zakoncz.
            For Each t As DataTable In {dt, DtDodatkowe}
                If t Is Nothing OrElse t.Columns.Count = 0 Then Continue For
                For Each r As DataRow In t.Rows
                    If IsDBNull(r(0)) Then Continue For
                    NowaPozycja(CInt(r(0)), If(t.Columns.Count > 1, If(IsDBNull(r(1)), "", r(1).ToString), r(0).ToString))
                Next
            Next
        Catch ex As Exception
            blad("Błąd wypełniania listy opcji", ex)
            Zakoncz()
            Return False
        End Try
        ' The link is hooked only once filling has succeeded.
        AddHandler lk.LinkClicked, AddressOf lk_LinkClicked
        Odswiez()
        Return True
    End Function

    ' Zaznacza id z tekstu (separatory , ; spacja); True gdy choć jedno pasowało. Bez procedur.
    Public Function ZaznaczID(ids As String) As Boolean
        Dim jest As Boolean = False
        If String.IsNullOrWhiteSpace(ids) Then Return False
        ' Example: "3; 5,x" checks 3 and 5 and ignores x. Nothing is ever unchecked, and the label
        ' is refreshed even when no id matched.
        For Each s As String In ids.Split({","c, ";"c, " "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)
            Dim id As Integer
            If Integer.TryParse(s.Trim, id) Then
                Dim it As ToolStripMenuItem = Pozycja(id)
                If it IsNot Nothing Then
                    it.Checked = True
                    jest = True
                End If
            End If
        Next
        Odswiez()
        Return jest
    End Function

    ' Zaznacza id (Wylacznie: odznacza pozostałe); False i bez zmian gdy brak opcji. Bez procedur.
    Public Function ZaznaczID(id As Integer, Optional Wylacznie As Boolean = False) As Boolean
        Dim it As ToolStripMenuItem = Pozycja(id)
        If it Is Nothing Then Return False
        If Wylacznie Then
            ' Clears only the items in opcje, and Odswiez then recomputes the "dowolny" item.
            For Each p In opcje
                p.Checked = False
            Next
        End If
        it.Checked = True
        Odswiez()
        Return True
    End Function

    ' Odznacza id (bez procedur).
    Public Sub OdZnaczID(id As Integer)
        Dim it As ToolStripMenuItem = Pozycja(id)
        If it Is Nothing Then Return
        it.Checked = False
        Odswiez()
    End Sub

    ' Procedura uruchamiana po każdym kliknięciu pozycji przez użytkownika (po zmianie zaznaczenia).
    Public Sub DodajUruchomienieProceduryPoKliknieciu(procedura As Action)
        ' The same delegate is registered at most once.
        If procedura IsNot Nothing AndAlso Not procedury.Contains(procedura) Then procedury.Add(procedura)
    End Sub

    Private Sub Zakoncz()
        If lk IsNot Nothing Then RemoveHandler lk.LinkClicked, AddressOf lk_LinkClicked
        ' The menu is closed before its items are disposed. This close is not a
        ' CloseReason.ItemClicked close, so mnu_Closing does not cancel it.
        mnu.Close()
        ' Items are copied to a list first, because disposing a ToolStripItem removes it from its
        ' owner's Items, which would break enumerating that collection directly.
        For Each it As ToolStripItem In mnu.Items.Cast(Of ToolStripItem).ToList
            it.Dispose()
        Next
        mnu.Items.Clear()
        opcje.Clear()
        procedury.Clear()
        itBrak = Nothing
        itDowolny = Nothing
        lk = Nothing
    End Sub

    Private Function NowaPozycja(id As Integer, tekst As String) As ToolStripMenuItem
        ' Returns Nothing for an id already present, so the first text for an id is kept.
        If Pozycja(id) IsNot Nothing Then Return Nothing
        ' In read-only mode CheckOnClick is off, so clicks do not toggle the check.
        Dim it As New ToolStripMenuItem(If(tekst, "")) With {.Tag = id, .CheckOnClick = Not bTylkoOdczyt}
        AddHandler it.Click, AddressOf Pozycja_Click
        mnu.Items.Add(it)
        opcje.Add(it)
        Return it
    End Function

    Private Function Pozycja(id As Integer) As ToolStripMenuItem
        Return opcje.FirstOrDefault(Function(i) CInt(i.Tag) = id)
    End Function

    Private Sub Odswiez()
        Dim zazn = opcje.Where(Function(i) i.Checked).ToList
        ' At least one option is required, so with no options "dowolny" stays unchecked. "(brak)"
        ' is one of opcje, so "all" also needs it checked.
        Dim wszystkie As Boolean = opcje.Count > 0 AndAlso zazn.Count = opcje.Count
        If itDowolny IsNot Nothing Then itDowolny.Checked = wszystkie
        Dim pelny As String = String.Join(", ", zazn.Select(Function(i) i.Text))
        If lk Is Nothing Then Return
        ' Example: with options A, B and C and with A and C checked, the label shows "A, C". With
        ' all checked, it shows TekstDowolny if one is given and the full list otherwise. With
        ' none checked, it shows TekstDowolny or "(wybierz)".
        If zazn.Count = 0 Then
            lk.Text = If(String.IsNullOrEmpty(sTekstDowolny), "(wybierz)", sTekstDowolny)
        ElseIf wszystkie AndAlso Not String.IsNullOrEmpty(sTekstDowolny) Then
            lk.Text = sTekstDowolny
        Else
            lk.Text = pelny
        End If
        ' The tooltip always shows the full list, even when the label shows only TekstDowolny.
        If bPodpowiedz AndAlso ttip IsNot Nothing Then ttip.SetToolTip(lk, pelny)
    End Sub

    Private Sub lk_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        ' In read-only mode the menu never opens.
        If bTylkoOdczyt OrElse lk Is Nothing OrElse mnu.Items.Count = 0 Then Return
        mnu.Show(lk, New Point(0, lk.Height))
    End Sub

    Private Sub Pozycja_Click(sender As Object, e As EventArgs)
        Dim it As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If it Is Nothing OrElse bTylkoOdczyt Then Return
        If it Is itDowolny Then
            ' CheckOnClick has already toggled the item before Click fires, so stan is the new
            ' state, and that state is then copied to every option.
            Dim stan As Boolean = it.Checked
            For Each p In opcje
                p.Checked = stan
            Next
        End If
        Odswiez()
        ' A copy of the list is iterated, so a procedure can register further procedures without
        ' breaking the loop.
        For Each p As Action In procedury.ToList
            p()
        Next
    End Sub

    Private Sub mnu_Closing(sender As Object, e As ToolStripDropDownClosingEventArgs)
        ' Only closes caused by clicking an item are cancelled, so several options can be picked
        ' in one opening. Clicking outside the menu or pressing Escape still closes it.
        If e.CloseReason = ToolStripDropDownCloseReason.ItemClicked Then e.Cancel = True
    End Sub

End Class
