' Menu wyboru jednej opcji otwierane z LinkLabel; tekst linku pokazuje wybraną opcję.
Public Class ComboMenuBox

    Private lk As LinkLabel
    Private ReadOnly mnu As New ContextMenuStrip With {.ShowCheckMargin = True, .ShowImageMargin = False}
    Private ReadOnly procedury As New List(Of Action)
    Private itDowolny As ToolStripMenuItem
    Private itBrak As ToolStripMenuItem
    Private wybrana As ToolStripMenuItem
    Private sTekstDowolny As String
    Private bTylkoOdczyt As Boolean
    Private bZainicjowany As Boolean

    ' True po udanym Init, False po Zakoncz.
    Public ReadOnly Property Zainicjowany As Boolean
        Get
            Return bZainicjowany
        End Get
    End Property

    ' Menu opcji (pozycje mają Tag = id; PerformClick na pozycji = wybór użytkownika).
    Public ReadOnly Property Menu As ContextMenuStrip
        Get
            Return mnu
        End Get
    End Property

    ' Id wybranej opcji; -1 gdy nic nie wybrano (lub wybrano "dowolny").
    Public ReadOnly Property WybraneId As Integer
        Get
            Return If(wybrana Is Nothing, -1, CInt(wybrana.Tag))
        End Get
    End Property

    ' True gdy wybrana jest opcja "dowolny" (id -1).
    Public ReadOnly Property WybranaOpcjaDowolny As Boolean
        Get
            Return wybrana IsNot Nothing AndAlso wybrana Is itDowolny
        End Get
    End Property

    ' True gdy wybrana jest opcja "(brak)" (id 0).
    Public ReadOnly Property WybranaOpcjaBrak As Boolean
        Get
            Return wybrana IsNot Nothing AndAlso wybrana Is itBrak
        End Get
    End Property

    ' Podpina link (ponowny Init robi najpierw Zakoncz); opcje dowolny (id -1) i brak (id 0); nic nie wybrane.
    Public Function Init(link As LinkLabel, ZDowolnym As Boolean, TekstDowolny As String, ZBrakiem As Boolean, TekstBrak As String, TylkoOdczyt As Boolean) As Boolean
        If Zainicjowany Then Zakoncz()
        If link Is Nothing Then Return False
        lk = link
        bTylkoOdczyt = TylkoOdczyt
        sTekstDowolny = If(String.IsNullOrEmpty(TekstDowolny), "(dowolny)", TekstDowolny)
        If ZDowolnym Then itDowolny = NowaPozycja(-1, sTekstDowolny)
        If ZBrakiem Then itBrak = NowaPozycja(0, If(String.IsNullOrEmpty(TekstBrak), "(brak)", TekstBrak))
        AddHandler lk.LinkClicked, AddressOf lk_LinkClicked
        bZainicjowany = True
        UstawWybor(Nothing)
        Return True
    End Function

    ' Dodaje opcje z wierszy dt (sortowane wg kolumnaSortowania) i wybiera WybraneIdPoczatkowe, jeśli istnieje.
    Public Function Dodaj(dt As DataTable, kolumnaId As String, kolumnaTekst As String, WybraneIdPoczatkowe As Integer, kolumnaSortowania As String) As Boolean
        If Not Zainicjowany OrElse dt Is Nothing Then Return False
        Try
            Dim dv As New DataView(dt)
            If Not String.IsNullOrEmpty(kolumnaSortowania) Then dv.Sort = "[" & kolumnaSortowania & "]"
            For Each r As DataRowView In dv
                If Not IsDBNull(r(kolumnaId)) Then Dodaj(CInt(r(kolumnaId)), If(IsDBNull(r(kolumnaTekst)), "", r(kolumnaTekst).ToString))
            Next
        Catch ex As Exception
            blad("Błąd dodawania opcji menu", ex)
            Return False
        End Try
        WybierzOpcjeID(WybraneIdPoczatkowe)
        Return True
    End Function

    ' Dodaje jedną opcję (id już istniejące jest pomijane).
    Public Function Dodaj(id As Integer, tekst As String) As Boolean
        If Not Zainicjowany OrElse Pozycja(id) IsNot Nothing Then Return False
        NowaPozycja(id, tekst)
        Return True
    End Function

    ' Wybór programowy (bez uruchamiania procedur); False i bez zmian gdy brak takiej opcji.
    Public Function WybierzOpcjeID(id As Integer) As Boolean
        Dim it As ToolStripMenuItem = Pozycja(id)
        If it Is Nothing Then Return False
        UstawWybor(it)
        Return True
    End Function

    ' Brak wyboru (WybraneId -1); link pokazuje tekst "dowolny" albo "(wybierz)".
    Public Sub CzyscWybor()
        UstawWybor(Nothing)
    End Sub

    ' Wybiera opcję "dowolny"; bez niej czyści wybór.
    Public Sub WybierzDowolny()
        UstawWybor(itDowolny)
    End Sub

    ' Odpina link, usuwa opcje i procedury.
    Public Sub Zakoncz()
        If lk IsNot Nothing Then RemoveHandler lk.LinkClicked, AddressOf lk_LinkClicked
        mnu.Close()
        For Each it As ToolStripItem In mnu.Items.Cast(Of ToolStripItem).ToList
            it.Dispose()
        Next
        mnu.Items.Clear()
        procedury.Clear()
        itDowolny = Nothing
        itBrak = Nothing
        wybrana = Nothing
        lk = Nothing
        bZainicjowany = False
    End Sub

    ' Procedura uruchamiana po zmianie wyboru przez użytkownika w menu.
    Public Sub DodajUruchomienieProceduryPoZmianieWyboru(procedura As Action)
        If procedura IsNot Nothing AndAlso Not procedury.Contains(procedura) Then procedury.Add(procedura)
    End Sub

    Private Function NowaPozycja(id As Integer, tekst As String) As ToolStripMenuItem
        Dim it As New ToolStripMenuItem(If(tekst, "")) With {.Tag = id}
        AddHandler it.Click, AddressOf Pozycja_Click
        mnu.Items.Add(it)
        Return it
    End Function

    Private Function Pozycja(id As Integer) As ToolStripMenuItem
        Return mnu.Items.OfType(Of ToolStripMenuItem).FirstOrDefault(Function(i) CInt(i.Tag) = id)
    End Function

    Private Sub UstawWybor(it As ToolStripMenuItem)
        wybrana = it
        For Each p As ToolStripMenuItem In mnu.Items.OfType(Of ToolStripMenuItem)
            p.Checked = p Is it
        Next
        If lk IsNot Nothing Then lk.Text = If(it IsNot Nothing, it.Text, If(itDowolny IsNot Nothing, sTekstDowolny, "(wybierz)"))
    End Sub

    Private Sub lk_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        If bTylkoOdczyt OrElse lk Is Nothing OrElse mnu.Items.Count = 0 Then Return
        mnu.Show(lk, New Point(0, lk.Height))
    End Sub

    Private Sub Pozycja_Click(sender As Object, e As EventArgs)
        Dim it As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If bTylkoOdczyt OrElse it Is Nothing OrElse Not Zainicjowany Then Return
        Dim zmiana As Boolean = it IsNot wybrana
        UstawWybor(it)
        If zmiana Then
            For Each p As Action In procedury.ToList
                p()
            Next
        End If
    End Sub

End Class
