Imports System.Reflection
Imports System.Threading

''' <summary>
''' Gra sieciowa: okno GraSieciowa na tym komputerze, a test jest drugim komputerem po TCP na pętli
''' zwrotnej (127.0.0.1 i 127.0.0.2, ten sam port).
''' </summary>
Public Class SiecTesty
    Implements IDisposable
    Private ReadOnly port As Integer = NowyPort()
    Private ja As DrugiKomputer

    ''' <summary>
    ''' Ruch strony, która ma kolej: własny to kliknięcie w odblokowany punkt (gra wysyła kod ruchu),
    ''' ruch drugiego komputera przychodzi jego kodem. Każdy rysuje jedną linię do tego punktu.
    ''' </summary>
    Private Sub Ruchy(gra As GraSieciowa, ParamArray nazwy As String())
        For Each nazwa In nazwy
            Dim p = Punkt(gra, nazwa)
            Assert.True(p.Enabled, nazwa)
            Dim ile = Linie(gra).Count
            Dim mojRuch = Pole(Of Boolean)(gra, "gracz") = gra.serwerczynie
            Dim kod = If(nazwa = "gol1", "7566#", If(nazwa = "gol2", "7567#", If(mojRuch = gra.serwerczynie, "7565#", "7564#"))) & nazwa
            If mojRuch Then
                Zdarzenie(p, "OnClick", EventArgs.Empty)
                Assert.True(ja.Dostal(kod), kod)
            Else
                ja.Wyslij(kod)
            End If
            Assert.True(Czekaj(Function() Linie(gra).Count = ile + 1), nazwa)
            Assert.Same(p, Linie(gra).Last().Item2)
        Next
    End Sub

    <Fact>
    Public Sub Ruchy_w_obie_strony_ruch_przy_rogu_i_gol_gospodarza()
        ja = New DrugiKomputer(port)
        Using d As New Dialogi
            Dim gra = NowaGra(True, port)
            Ruchy(gra, "panL_75", "panL_86", "panL_97", "panL_107", "panL_117", "panL_106", "panL_105", "panL_115", "gol2")
            Assert.Equal({"Wygrał Ala !!"}, d.Komunikaty)
        End Using
    End Sub

    <Fact>
    Public Sub Gol_drugiego_komputera_w_lewej_bramce()
        ja = New DrugiKomputer(port)
        Using d As New Dialogi
            Dim gra = NowaGra(True, port)
            Ruchy(gra, "panL_54", "panL_44", "panL_34", "panL_24", "panL_14", "gol1")
            Assert.Equal({"Wygrał Ola !!"}, d.Komunikaty)
            'po golu kliknięcia nie rysują już linii
            For Each p In gra.Panel_glowny.Controls.OfType(Of Panel)().Where(Function(x) x.Enabled And x.Visible).ToList()
                Zdarzenie(p, "OnClick", EventArgs.Empty)
            Next
            Assert.Equal(6, Linie(gra).Count)
        End Using
    End Sub

    ''' <summary>Dołączający czeka, aż gospodarz odpowie, potem gospodarz zaczyna.</summary>
    <Fact>
    Public Sub Dolaczajacy_czeka_na_gospodarza_ktory_zaczyna()
        Dim poczatek = DateTime.Now
        Dim gospodarz As New Thread(Sub()
                                        Thread.Sleep(1500)
                                        ja = New DrugiKomputer(port)
                                    End Sub)
        gospodarz.Start()
        Dim gra = NowaGra(False, port)
        Assert.True(DateTime.Now - poczatek > TimeSpan.FromSeconds(1.4))
        Assert.Contains("9991#", ja.Odebrane)
        Assert.Equal({"Ola", "Ala"}, {gra.Label1.Text, gra.Label2.Text})
        Zdarzenie(Punkt(gra, "panL_74"), "OnClick", EventArgs.Empty)
        Assert.Empty(Linie(gra))
        Ruchy(gra, "panL_74", "panL_84")
    End Sub

    <Fact>
    Public Sub Czat_w_obie_strony()
        ja = New DrugiKomputer(port)
        Dim gra = NowaGra(True, port)
        gra.TextBox3.Text = "cześć"
        gra.Button2.PerformClick()
        Assert.True(ja.Dostal("Ala: cześć"))
        gra.TextBox3.Text = "gramy?"
        Zdarzenie(gra.TextBox3, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.True(ja.Dostal("Ala: gramy?"))
        Assert.Equal("", gra.TextBox3.Text)
        ja.Wyslij("Ola: tak")
        Assert.True(Czekaj(Function() gra.TextBox2.Text.Contains("Ola: tak")))
        Assert.Contains("Ala: cześć" & vbCrLf & "Ala: gramy?" & vbCrLf, gra.TextBox2.Text)
    End Sub

    ''' <summary>Kto się poddał, widzi na środku boiska, kto wygrał; drugi komputer widzi, że wygrał.</summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Poddanie_w_obie_strony(serwer As Boolean)
        ja = New DrugiKomputer(port)
        Using d As New Dialogi With {.Odpowiedz = DialogResult.Yes}
            Dim gra = NowaGra(serwer, port)
            gra.Button3.PerformClick()
            Assert.True(ja.Dostal("@$%#$%9899#"))
            Dim napis = If(serwer, gra.Label2, gra.Label1)
            Assert.Equal("Gracz Ola zwyciężył!", napis.Text)
            Assert.Same(napis.Parent, gra.Panel_glowny.GetChildAtPoint(New Point(gra.Panel_glowny.Width \ 2, gra.Panel_glowny.Height \ 2)))
            ja.Wyslij("@$%#$%9899#")
            Assert.True(Czekaj(Function() gra.Label2.Text = "Gracz Ola poddał grę. Zwyciężyłeś!"))
        End Using
    End Sub

    ''' <summary>Zamknięcie okna wysyła drugiemu komputerowi "@!!!!#"; gdy to drugi komputer wyszedł, czat się wyłącza.</summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Wyjscie_przeciwnika_i_zamkniecie_okna(przeciwnikWychodzi As Boolean)
        ja = New DrugiKomputer(port)
        Using d As New Dialogi
            Dim gra = NowaGra(True, port)
            If przeciwnikWychodzi Then
                ja.Wyslij("@!!!!#")
                Assert.True(Czekaj(Function() d.Komunikaty.Contains("Gracz Ola opuścił grę.")))
                Assert.False(gra.Button2.Enabled Or gra.TextBox3.Enabled)
                gra.Close()
            Else
                gra.Close()
                Assert.True(ja.Dostal("@!!!!#"))
            End If
            Assert.True(Form2Testy.Menu().Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Zegar gospodarza rusza, gdy drugi komputer dołączy ("9991#", którego nie ma w czacie); po upływie
    ''' czasu na ruch gra sama wykonuje losowy dozwolony ruch za stronę, która ma kolej.
    ''' </summary>
    <Fact>
    Public Sub Koniec_czasu_robi_losowy_ruch_po_dolaczeniu()
        ja = New DrugiKomputer(port)
        Dim gra = NowaGra(True, port, czas:=1)
        Assert.False(Czekaj(Function() Linie(gra).Count > 0, 2))
        Assert.Equal("1", gra.Label4.Text)
        ja.Wyslij("9991#")
        Assert.True(Czekaj(Function() Linie(gra).Count = 1))
        Dim cel = Linie(gra)(0).Item2
        Assert.True(ja.Dostal("7565#" & cel.Name))
        Assert.InRange(Math.Abs(cel.Left - Punkt(gra, "panL_64").Left), 0, 49)
        Assert.InRange(Math.Abs(cel.Top - Punkt(gra, "panL_64").Top), 0, 49)
        Assert.DoesNotContain("9991#", gra.TextBox2.Text)
    End Sub

    ''' <summary>Losowy ruch z odbiciem (na punkt z linią) zostawia kolej, a zegar odlicza do następnego.</summary>
    <Fact>
    Public Sub Po_losowym_ruchu_z_odbiciem_kolejny_losowy_ruch()
        ja = New DrugiKomputer(port)
        Dim gra = NowaGra(True, port, czas:=1)
        gra.GetType().GetField("ran", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(gra, New Wybor With {.Gra = gra, .Nazwa = "panL_64"})
        Ruchy(gra, "panL_75", "panL_74")
        Assert.True(ja.Dostal("7565#panL_64"))
        Assert.True(Czekaj(Function() Linie(gra).Count = 4))
        Assert.Same(Punkt(gra, "panL_64"), Linie(gra)(2).Item2)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ZamknijOkna()
        ja?.Dispose()
    End Sub
End Class

''' <summary>Losowanie ruchu w grze: wybiera podany punkt, gdy jest dozwolony, a inaczej pierwszy dozwolony.</summary>
Friend Class Wybor
    Inherits Random
    Public Gra As GraSieciowa
    Public Nazwa As String

    Public Overrides Function [Next](minValue As Integer, maxValue As Integer) As Integer
        Dim dozwolone = Pole(Of List(Of List(Of Panel)))(Gra, "listaLokalizacji").SelectMany(Function(l) l).Where(Function(p) p.Enabled And p.Visible).ToList()
        Return Math.Max(0, dozwolone.FindIndex(Function(p) p.Name = Nazwa))
    End Function
End Class
