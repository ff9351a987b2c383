''' <summary>The program's start.</summary>
<Collection("Program")>
Public Class StartTests
    <Fact>
    Public Sub Start_otwiera_Form1_na_ekranie_Start_w_DEMO()
        ' Uruchom returns the started main form.
        Dim f = Uruchom()
        NaUI(Sub()
                 Assert.True(f.Visible)
                 Assert.Equal(Form1.opcjeEnum.Start, OpcjePoStarcie)
                 Assert.True(Form1.Demo)
                 Assert.True(f.werDem.Visible)
                 Assert.False(Form1.WersjaDoPisania)
                 Assert.Equal("GT_FIRMA", f.Myconn.SqlConn.Database, ignoreCase:=True)
                 ' Employee 2 is the DEMO employee, which is why the other tests may save its data
                 ' while DEMO is on.
                 Assert.Equal(2, Form1.DemoIdPrac)
                 Assert.StartsWith("Połączono z SQL", f.lb_status.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub Start_bez_dzialajacego_polaczenia_pyta_o_baze_i_zapisuje_wybor()
        Uruchom()
        Assert.True(StartBezPolaczenia)
        ' The configuration file is read back: the password and database chosen at start must have
        ' been written to it.
        Dim konf As New Konfiguracja_RALSAZA(PlikKonfiguracji)
        Assert.True(konf.ReadConfig())
        Assert.Equal(Haslo, konf.SqlHaslo)
        Assert.Equal("GT_FIRMA", konf.SqlBaza, ignoreCase:=True)
    End Sub
End Class
