''' <summary>
''' Gra z komputerem: Form2 otwarte z menu, przycisk Start i kliknięcia gracza w punkty boiska.
''' </summary>
Public Class Form2Testy
    Implements IDisposable

    ''' <summary>
    ''' Returns the default menu instance from My.Forms. This is the same object that Button1 hides
    ''' and that closing a game window shows again.
    ''' </summary>
    Public Shared Function Menu() As menuform
        Return Global.Pilkarzyki_torroren.cba.pl.My.MyProject.Forms.menuform
    End Function

    ''' <summary>
    ''' The menu's Button1 shows the default Form2. Single finds it only because Dispose closed
    ''' every window after the previous test.
    ''' </summary>
    Private Function Otworz() As Form2
        Menu().Show()
        Menu().Button1.PerformClick()
        Assert.False(Menu().Visible)
        Return Application.OpenForms.OfType(Of Form2)().Single()
    End Function

    ''' <summary>
    ''' Start shows a message box, so callers keep a Dialogi alive or the modal box would block the
    ''' test.
    ''' </summary>
    Private Function Rozpocznij() As Form2
        Dim f = Otworz()
        f.Button1.PerformClick()
        Return f
    End Function

    ''' <summary>Kliknięcie gracza; w nieodblokowany punkt nie da się kliknąć.</summary>
    Private Sub Klik(f As Form2, nazwa As String)
        Dim p = Punkt(f, nazwa)
        ' Checked here because OnClick called by reflection would still run on a disabled point.
        Assert.True(p.Enabled, nazwa)
        Zdarzenie(p, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Każda linia zaczyna się tam, gdzie skończyła poprzednia, łączy sąsiednie punkty i nie powtarza się.</summary>
    Private Sub SprawdzLinie(f As Form)
        ' Names in each key are sorted, so a line from A to B and a later line from B to A give
        ' one key, and Add returns False on the repeat. An offset outside 0..49 pixels on either
        ' axis fails.
        Dim lista = Linie(f)
        Dim pary As New HashSet(Of String)
        For i = 0 To lista.Count - 1
            Dim a = lista(i).Item1, b = lista(i).Item2
            If i > 0 Then Assert.Same(lista(i - 1).Item2, a)
            Assert.NotSame(a, b)
            Assert.InRange(Math.Abs(a.Left - b.Left), 0, 49)
            Assert.InRange(Math.Abs(a.Top - b.Top), 0, 49)
            Assert.True(pary.Add(String.Join("-", {a.Name, b.Name}.OrderBy(Function(n) n))), "dwa razy: " & a.Name & "-" & b.Name)
        Next
    End Sub

    <Fact>
    Public Sub Ruch_gracza_rysuje_linie_a_komputer_odpowiada()
        Using d As New Dialogi
            Dim f = Rozpocznij()
            Assert.Equal({"Zaczyna Gracz 1 !!"}, d.Komunikaty)
            Assert.Equal("Restart", f.Button1.Text)
            ' The first line starts at panL_6^4^, and the computer's reply adds at least one more.
            Klik(f, "panL_7^4^")
            Dim lista = Linie(f)
            Assert.Equal("panL_6^4^-panL_7^4^", lista(0).Item1.Name & "-" & lista(0).Item2.Name)
            Assert.True(lista.Count >= 2)
            Assert.True(Pole(Of Boolean)(f, "kolejczyja"))
            SprawdzLinie(f)
            ' Pixel (318, 196) lies on that first line. It is orange by default and purple in the
            ' colour test below.
            Assert.Equal(Color.Orange.ToArgb(), CType(f.Panel_glowny.Image, Bitmap).GetPixel(318, 196).ToArgb())
        End Using
    End Sub

    ''' <summary>
    ''' Rows list only the player's clicks. mojeAI answers in between with no randomness, so each
    ''' row replays the same game.
    ''' </summary>
    <Theory>
    <InlineData("panL_5^3^ panL_3^3^ panL_1^3^ panL_1^4^", "Wygrał Komputer !!")>
    <InlineData("panL_5^3^ panL_3^3^ panL_1^3^ gol1", "Wygrał Komputer !!")>
    <InlineData("panL_7^3^ panL_7^2^ panL_7^1^ panL_7^0^ panL_7^1^ panL_8^0^ panL_9^1^ panL_9^2^ panL_9^3^ panL_7^3^ panL_8^2^ panL_9^3^ panL_9^2^ panL_10^1^ panL_9^0^ panL_10^1^ panL_10^2^ panL_10^3^ panL_11^3^ gol2", "Wygrał Gracz 1 !!")>
    <InlineData("panL_5^5^ panL_4^5^ panL_4^4^ panL_3^3^ panL_2^3^ panL_1^3^ panL_2^2^", "Pat, Komputer przegrał!!")>
    Public Sub Partia_do_konca(ruchy As String, koniec As String)
        Using d As New Dialogi
            Dim f = Rozpocznij()
            For Each nazwa In ruchy.Split(" "c)
                Klik(f, nazwa)
            Next
            Assert.Equal(koniec, d.Komunikaty.Last())
            Assert.False(d.Komunikaty.Take(d.Komunikaty.Count - 1).Any(Function(k) k.StartsWith("Wygrał") Or k.StartsWith("Pat")))
            SprawdzLinie(f)
            'po końcu partii kliknięcia nie rysują już linii
            Dim ile = Linie(f).Count
            ' Clicks every enabled, visible point directly, skipping Klik's assert, to show that a
            ' finished game ignores the clicks.
            For Each p In f.Panel_glowny.Controls.OfType(Of Panel)().Where(Function(x) x.Enabled And x.Visible).ToList()
                Zdarzenie(p, "OnClick", EventArgs.Empty)
            Next
            Assert.Equal(ile, Linie(f).Count)
        End Using
    End Sub

    <Fact>
    Public Sub Imie_i_kolor_gracza_oraz_kolor_komputera()
        Using d As New Dialogi With {.Kolor = Color.Purple}
            Dim f = Otworz()
            d.OknoKoloru = f.ColorDialog1
            ' The empty first answer makes the game ask for the name again, so both queued names
            ' get consumed.
            d.Imiona.Enqueue("")
            d.Imiona.Enqueue("Ala")
            Zdarzenie(f.Label1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Assert.Empty(d.Imiona)
            Assert.Equal("Ala", f.Label1.Text)
            f.Button1.PerformClick()
            Assert.Equal("Zaczyna Ala !!", d.Komunikaty.Last())
            Klik(f, "panL_7^4^")
            Assert.Equal(Color.Purple.ToArgb(), CType(f.Panel_glowny.Image, Bitmap).GetPixel(318, 196).ToArgb())

            ' Label2 keeps the name Komputer; only its background takes the chosen colour, at
            ' alpha 30.
            d.Kolor = Color.Teal
            Zdarzenie(f.Label2, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Assert.Equal("Komputer", f.Label2.Text)
            Assert.Equal(Color.FromArgb(30, Color.Teal), f.Label2.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub Zamkniecie_gry_pokazuje_menu()
        Dim f = Otworz()
        f.Close()
        Assert.True(Menu().Visible)
    End Sub

    ''' <summary>
    ''' Restart zamyka program i uruchamia go od nowa, więc gra idzie w osobnym procesie (Restart.Main),
    ''' a nowy proces dopisuje do pliku swój numer.
    ''' </summary>
    <Fact>
    Public Sub Restart_uruchamia_nowy_proces()
        Dim plik = IO.Path.Combine(IO.Path.GetTempPath(), "restart-" & Guid.NewGuid().ToString() & ".txt")
        ' Runs this test assembly under mono with the file path as its argument, which lands in
        ' Restart.Main below.
        Dim proces = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("mono", """" & New Uri(GetType(Restart).Assembly.CodeBase).LocalPath & """ """ & plik & """") With {.UseShellExecute = False})
        Assert.True(proces.WaitForExit(60000))
        Assert.True(Czekaj(Function() IO.File.Exists(plik) AndAlso IO.File.ReadAllLines(plik).Length = 2, 60))
        Dim numery = IO.File.ReadAllLines(plik)
        ' Line one is the process this test started, and line two is the relaunch.
        Assert.Equal(proces.Id.ToString(), numery(0))
        Assert.NotEqual(numery(0), numery(1))
    End Sub

    ''' <summary>
    ''' Closes all windows so the next test finds one menu and no game.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ZamknijOkna()
    End Sub
End Class

''' <summary>
''' The first run writes its id, opens Form2 and starts a game with dialogs answered, then presses
''' Button1 again, which now reads Restart. A run that finds the file already there only appends its
''' id, so there is exactly one relaunch.
''' </summary>
Public Module Restart
    Public Sub Main(argumenty As String())
        If argumenty.Length = 0 Then Return
        Dim numer = Diagnostics.Process.GetCurrentProcess().Id.ToString() & Environment.NewLine
        If IO.File.Exists(argumenty(0)) Then
            IO.File.AppendAllText(argumenty(0), numer)
            Return
        End If
        IO.File.WriteAllText(argumenty(0), numer)
        Dim f As New Form2
        f.Show()
        Using New Dialogi
            f.Button1.PerformClick()
        End Using
        f.Button1.PerformClick()
    End Sub
End Module
