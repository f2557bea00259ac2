Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Menu główne: gra z komputerem (Form2) albo gra sieciowa (GraSieciowa). Zamknięcie menu kończy
''' program, a okna gry po zamknięciu pokazują menu znowu.
''' </summary>
Public Class menuform
    ''' <summary>
    ''' True na Windows XP (Win32NT w wersji 5.x). Okna gry nie włączają wtedy WS_EX_COMPOSITED.
    ''' </summary>
    Public Shared WindowsXP As Boolean = Environment.OSVersion.Platform = PlatformID.Win32NT And Environment.OSVersion.Version.Major = 5

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form2.Show()
        Me.Hide()
    End Sub

    'zakładanie gry, ten komputer zaczyna
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        StartGrySieciowej(True)
    End Sub

    'dołączanie do gry założonej na drugim komputerze
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        StartGrySieciowej(False)
    End Sub

    ''' <summary>
    ''' GraSieciowa.startserver wywołuje Listen na gnieździe takim, jakie dostanie, a StopListening
    ''' budzi nasłuchiwanie przez 127.0.0.1, więc gniazdo jest tu przypięte do IPAddress.Any i portu.
    ''' </summary>
    Private Sub StartGrySieciowej(ByVal serwer As Boolean)
        Dim adres As IPAddress = Nothing
        If Not IPAddress.TryParse(TextBox3.Text, adres) Then
            MessageBox.Show("Niepoprawny adres IP drugiego komputera: " & TextBox3.Text, "Gra sieciowa")
            Exit Sub
        End If

        Dim gniazdo As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Try
            gniazdo.Bind(New IPEndPoint(IPAddress.Any, NumericUpDown1.Value))
        Catch ex As SocketException
            gniazdo.Close()
            MessageBox.Show("Nie można nasłuchiwać na porcie " & NumericUpDown1.Value & ": " & ex.Message, "Gra sieciowa")
            Exit Sub
        End Try

        Dim gra As New GraSieciowa
        gra.mojaksywa = TextBox1.Text
        gra.ksywkaPrzeciwnika = TextBox2.Text
        gra.adresIpKlienta = TextBox3.Text
        gra.gport = NumericUpDown1.Value
        'Text, nie Value: Mono pomija w Value pierwszą zmianę tekstu (np. wpisane samo "2" w miejsce "0")
        gra.czasNaRuch = Val(NumericUpDown2.Text)
        gra.serwerczynie = serwer
        gra.gListeningSocket = gniazdo
        gra.Show()
        Me.Hide()
    End Sub
End Class
