' Helpers shared by the UI tests. Dialogi answers modal boxes, DrugiKomputer plays the remote side
' over loopback TCP, and Pomoc reads private fields, raises control events, hands out ports and
' pumps messages while waiting. All tests share the open forms and the menu's default instance, so
' parallel test runs are switched off. Every wait goes through Czekaj, which keeps the message
' loop running so the game's timers and queued UI work can proceed meanwhile.
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Odpowiada na okna modalne gry (MessageBox, InputBox, ColorDialog) z zegara, który tyka w ich
''' pętli komunikatów, i zapisuje teksty komunikatów.
''' </summary>
Friend Class Dialogi
    Implements IDisposable
    Public ReadOnly Komunikaty As New List(Of String)
    Public ReadOnly Imiona As New Queue(Of String)
    Public Kolor As Color
    Public OknoKoloru As ColorDialog
    Public Odpowiedz As DialogResult = DialogResult.OK
    ''' <summary>
    ''' A Windows Forms timer runs on the UI thread, so it keeps ticking inside a modal dialog's own
    ''' message loop.
    ''' </summary>
    Private WithEvents zegar As New System.Windows.Forms.Timer With {.Interval = 50}

    Public Sub New()
        zegar.Start()
    End Sub

    Private Sub zegar_Tick(sender As Object, e As EventArgs) Handles zegar.Tick
        ' Copied with ToList because answering a dialog closes it, which changes OpenForms during
        ' the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Komunikaty.Add(Pole(Of String)(f, "msgbox_text"))
                f.DialogResult = Odpowiedz
            ElseIf f.GetType().Name = "DialogForm" Then
                ' OknoKoloru must point to the dialog before it opens. The colour goes into its
                ' selection panel and OK is pressed, as a user would do.
                Pole(Of Panel)(OknoKoloru, "selectedColorPanel").BackColor = Kolor
                Pole(Of Button)(OknoKoloru, "okButton").PerformClick()
            ElseIf f.Modal AndAlso f.Controls.OfType(Of TextBox)().Any() Then
                'InputBox
                f.Controls.OfType(Of TextBox)().First().Text = Imiona.Dequeue()
                f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        zegar.Dispose()
    End Sub
End Class

''' <summary>
''' Drugi komputer gry sieciowej: nasłuchuje na 127.0.0.2 na porcie gry, zapisuje każdą wiadomość i
''' odsyła ją jak GraSieciowa.ReceiveBackground, a swoje wiadomości wysyła jak wyslijwiadomosc.
''' </summary>
Friend Class DrugiKomputer
    Implements IDisposable
    Public ReadOnly Odebrane As New Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly nasluch As TcpListener
    Private ReadOnly port As Integer

    Public Sub New(port As Integer)
        Me.port = port
        nasluch = New TcpListener(IPAddress.Parse("127.0.0.2"), port)
        nasluch.Start()
        Dim watek As New Thread(AddressOf Odbieraj) With {.IsBackground = True}
        watek.Start()
    End Sub

    Private Sub Odbieraj()
        Do
            Dim polaczenie As Socket
            Try
                ' Stop in Dispose makes AcceptSocket throw, which ends this background thread.
                polaczenie = nasluch.AcceptSocket()
            Catch ex As Exception
                Exit Sub
            End Try
            Try
                Dim bufor(1023) As Byte
                ' Each connection carries one message: a single Receive of up to 1024 bytes,
                ' waiting at most 500 ms, after which the same bytes are sent back and the socket
                ' is closed.
                polaczenie.ReceiveTimeout = 500
                Dim n = polaczenie.Receive(bufor)
                Odebrane.Enqueue(Text.Encoding.UTF8.GetString(bufor, 0, n))
                polaczenie.Send(bufor, n, SocketFlags.None)
            Catch ex As Exception
            End Try
            polaczenie.Close()
        Loop
    End Sub

    Public Sub Wyslij(wiadomosc As String)
        Using s As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ' Connects to the game's listening socket, with one connection per message.
            s.Connect(IPAddress.Loopback, port)
            s.Send(Text.Encoding.UTF8.GetBytes(wiadomosc))
        End Using
    End Sub

    Public Function Dostal(wiadomosc As String) As Boolean
        Return Czekaj(Function() Odebrane.Contains(wiadomosc))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        nasluch.Stop()
    End Sub
End Class

Friend Module Pomoc
    ''' <summary>
    ''' VB applies * before Mod, so this is 41000 + Id Mod 20000. For id 12345 the first port is
    ''' 53346, so different test processes start at different ports.
    ''' </summary>
    Private kolejnyPort As Integer = 41000 + Diagnostics.Process.GetCurrentProcess().Id Mod 1000 * 20

    Public Function NowyPort() As Integer
        kolejnyPort += 1
        Return kolejnyPort
    End Function

    ''' <summary>Prywatne pole okna gry, do sprawdzania stanu partii.</summary>
    Public Function Pole(Of T)(obiekt As Object, nazwa As String) As T
        ' Searches public and non-public instance fields. An unknown name makes GetField return
        ' Nothing, and the call fails.
        Return CType(obiekt.GetType().GetField(nazwa, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(obiekt), T)
    End Function

    ''' <summary>Wywołuje chronioną metodę On... kontrolki, jak robi to kliknięcie lub klawisz.</summary>
    Public Sub Zdarzenie(kontrolka As Control, metoda As String, argumenty As EventArgs)
        ' Invoking On... directly raises the event even on a disabled or hidden control, so
        ' callers check Enabled themselves when that matters.
        kontrolka.GetType().GetMethod(metoda, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(kontrolka, {argumenty})
    End Sub

    Public Function Punkt(okno As Form, nazwa As String) As Panel
        ' Single fails when the name matches no control or matches several.
        Return CType(okno.Controls.Find(nazwa, True).Single(), Panel)
    End Function

    Public Function Linie(okno As Form) As List(Of Tuple(Of Panel, Panel))
        Return Pole(Of List(Of Tuple(Of Panel, Panel)))(okno, "listaLini")
    End Function

    ''' <summary>
    ''' Gra sieciowa tak, jak zakłada ją menu, ale z gniazdem na 127.0.0.1: drugi komputer (test)
    ''' nasłuchuje na 127.0.0.2 na tym samym porcie.
    ''' </summary>
    Public Function NowaGra(serwer As Boolean, port As Integer, Optional czas As Integer = 0) As GraSieciowa
        Dim gniazdo As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        gniazdo.Bind(New IPEndPoint(IPAddress.Loopback, port))
        Dim gra As New GraSieciowa With {.mojaksywa = "Ala", .ksywkaPrzeciwnika = "Ola", .adresIpKlienta = "127.0.0.2",
            .gport = port, .czasNaRuch = czas, .serwerczynie = serwer, .gListeningSocket = gniazdo}
        gra.Show()
        Return gra
    End Function

    ''' <summary>Zamyka wszystkie okna, także menu, które zamknięcie okna gry pokazuje znowu.</summary>
    Public Sub ZamknijOkna()
        ' Closing a game window shows the menu again, so one pass is not enough; the loop closes
        ' the first open form up to 20 times.
        For i = 1 To 20
            If Application.OpenForms.Count = 0 Then Exit Sub
            Application.OpenForms(0).Close()
        Next
    End Sub

    ''' <summary>Pompuje komunikaty, aż warunek się spełni albo minie czas.</summary>
    Public Function Czekaj(warunek As Func(Of Boolean), Optional sekundy As Double = 5) As Boolean
        Dim koniec = DateTime.Now.AddSeconds(sekundy)
        ' The condition is tested before the deadline, so the function returns True at once when
        ' it already holds. DoEvents lets timers and messages run between checks.
        Do Until warunek()
            If DateTime.Now > koniec Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function
End Module
