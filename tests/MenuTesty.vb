' Tests that the program opens on the menu, and that the menu's buttons either open a network game
' window with the typed settings or refuse with one message box. Each test drives the menu's
' default instance and takes its own port from NowyPort. Dispose closes every window, so the next
' test starts with none open.
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Start programu i menu: gra z komputerem, gra sieciowa oraz błędny adres i zajęty port.
''' </summary>
Public Class MenuTesty
    Implements IDisposable

    ''' <summary>Program startuje jak z polecenia w README: menu jest oknem głównym, a jego zamknięcie kończy Run.</summary>
    <Fact>
    Public Sub Start_otwiera_menu_a_zamkniecie_konczy_program()
        ' The timer ticks inside Run's message loop, which is the only way to look at the menu
        ' once Run has started. It stops before closing the menu, so it fires once.
        Dim widoczne As Boolean = False
        Dim zegar As New Timer With {.Interval = 100}
        AddHandler zegar.Tick, Sub()
                                   Dim menu = Application.OpenForms.OfType(Of menuform)().Single()
                                   widoczne = menu.Visible
                                   zegar.Stop()
                                   menu.Close()
                               End Sub
        zegar.Start()
        Dim program As New Global.Pilkarzyki_torroren.cba.pl.My.MyApplication
        ' Run returns only after the closed menu ends the application, so both asserts see the
        ' final state.
        program.Run({})
        Assert.True(widoczne)
        Assert.Empty(Application.OpenForms)
    End Sub

    ''' <summary>
    ''' Adres drugiego komputera to ::1, do którego gniazdo IPv4 gry się nie połączy: 127.0.0.x trafiłby
    ''' do nasłuchu samej gry na IPAddress.Any, który przy zamknięciu dostałby jej własne "@!!!!#".
    ''' </summary>
    <Fact>
    Public Sub Zalozenie_gry_sieciowej_ustawia_pola_i_nasluchuje()
        Dim port = NowyPort()
        Dim menu = Form2Testy.Menu()
        menu.Show()
        menu.TextBox1.Text = "Ala"
        menu.TextBox2.Text = "Ola"
        menu.TextBox3.Text = "::1"
        menu.NumericUpDown1.Value = port
        ' Set through Text, because that is the property the menu reads with Val.
        menu.NumericUpDown2.Text = "7"
        menu.Button2.PerformClick()
        Dim gra = Application.OpenForms.OfType(Of GraSieciowa)().Single()
        Assert.False(menu.Visible)
        Assert.Equal({"Ala", "Ola", "::1", "7", port.ToString(), "True"},
                     {gra.mojaksywa, gra.ksywkaPrzeciwnika, gra.adresIpKlienta, gra.czasNaRuch.ToString(), gra.gport.ToString(), gra.serwerczynie.ToString()})
        Assert.Equal("Ala", gra.Label1.Text)
        Using s As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            s.Connect(IPAddress.Loopback, port)
            s.Send(Text.Encoding.UTF8.GetBytes("%1"))
            s.ReceiveTimeout = 5000
            Dim bufor(9) As Byte
            Assert.True(Czekaj(Function() s.Available > 0))
            Assert.Equal("%1", Text.Encoding.UTF8.GetString(bufor, 0, s.Receive(bufor)))
        End Using
    End Sub

    <Theory>
    <InlineData("127.0.0.x", False)>
    <InlineData("127.0.0.2", True)>
    Public Sub Zly_adres_albo_zajety_port_daje_komunikat_bez_gry(adres As String, zajety As Boolean)
        Dim port = NowyPort()
        Using d As New Dialogi, blokada As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            If zajety Then
                blokada.Bind(New IPEndPoint(IPAddress.Loopback, port))
                blokada.Listen(1)
            End If
            Dim menu = Form2Testy.Menu()
            menu.Show()
            menu.TextBox3.Text = adres
            menu.NumericUpDown1.Value = port
            menu.Button3.PerformClick()
            ' Either path shows exactly one box, which Dialogi answers. The menu stays visible and
            ' no game opens.
            Assert.Single(d.Komunikaty)
            Assert.Empty(Application.OpenForms.OfType(Of GraSieciowa)())
            Assert.True(menu.Visible)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ZamknijOkna()
    End Sub
End Class
