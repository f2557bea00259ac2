' Runs one networked two-player game in which players draw segments between adjacent points on an
' 11 by 9 grid of clickable panels, with a goal point beyond each short side, plus a chat box and
' a connection indicator. Both peers run the same form: each listens on gport for short TCP
' connections, and each outgoing message opens a new connection to adresIpKlienta, sends a tagged
' text, and is echoed back by the receiving listener. A local click or a timed-out turn first
' calls odblokujPanele, which enables the 3 by 3 block around the new point; the move tag is then
' sent, and rysujlinie records and redraws the segment and decides whether the turn passes, while
' the peer replays the same steps from the received panel name. The turn flags, the segment list
' and the enabled state of the panels are the shared state both sides update, so moves must be
' applied in the same order on each machine.
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class GraSieciowa
    Public mojadresIp As String
    Public adresIpKlienta As String
    Public gport As Integer
    Public serwerczynie As Boolean
    Public mojaksywa As String
    Public ksywkaPrzeciwnika As String
    ''' <summary>
    ''' Starting value of the per-move countdown shown in Label4; any value above zero turns the
    ''' time limit on in Form1_Load.
    ''' </summary>
    Public czasNaRuch As Integer = 0
    ''' <summary>
    ''' Set once a goal segment is drawn or either side surrenders; pan_Click ignores grid clicks
    ''' while it is True.
    ''' </summary>
    Dim koniecgryPoddalsie As Boolean = False
    ''' <summary>
    ''' Public so the opening code can hand in the socket; unless it reports Connected, startserver
    ''' only calls Listen on it, so it must already be created and bound to the port before the form
    ''' loads.
    ''' </summary>
    Public gListeningSocket As Socket = Nothing
    ''' <summary>
    ''' True while the accept thread runs; startserver uses it to toggle, and closing sends the
    ''' leave notice only while it is set.
    ''' </summary>
    Private gListening As Boolean = False
    ''' <summary>
    ''' Polled by ListenBackground between accepted connections; StopListening sets it before waking
    ''' a blocked Accept.
    ''' </summary>
    Private gStopListening As Boolean = False
    Private gConnectionIndex As Integer = -1
    ''' <summary>
    ''' Player 1 is the server side and player 2 the client; these colours mark the turn, the
    ''' segments, the goal frames and the result panels.
    ''' </summary>
    Public kolorGracz1 As Color = Color.Orange
    Public kolorGracz2 As Color = Color.Blue
    ''' <summary>
    ''' Grid points by column, then row: listaLokalizacji(k - 1)(i) is the panel over the point at
    ''' (k*49, i*49), with k from 1 to szerokosc and i from 0 to wysokosc + 1.
    ''' </summary>
    Dim listaLokalizacji As New List(Of List(Of Panel))
    ''' <summary>
    ''' Border points outside the middle row, in creation order (column by column, top to bottom);
    ''' its first and last entries are the hidden corner panels.
    ''' </summary>
    Dim listaLokalizacjiaSpecjalna As New List(Of Panel)
    Dim listakliknietych As New List(Of List(Of Panel))
    Dim listaLokalizacjiaGol As New List(Of Panel)
    ''' <summary>
    ''' Points of the left and right edge columns on the three middle rows; reaching one of them
    ''' enables the matching goal panel.
    ''' </summary>
    Dim miejscaSpecjalnePrzyPramce_lewa As New List(Of Panel)
    Dim miejscaSpecjalnePrzyPramce_prawa As New List(Of Panel)
    ''' <summary>
    ''' Goal panels; they are not in listaLokalizacji, so odblokujPanele and the automatic move
    ''' never touch them.
    ''' </summary>
    Dim bramki_1 As New Panel
    Dim bramki_2 As New Panel
    Private wiel As Int32
    ''' <summary>
    ''' Playing height and width in 49 px grid steps; the panel grid has szerokosc columns and
    ''' wysokosc + 2 rows.
    ''' </summary>
    Private wysokosc As Int32 = 7
    Private szerokosc As Int32 = 11
    Private bit As Bitmap
    Private g As Graphics
    ''' <summary>
    ''' Half-transparent white for inner and middle-row points, solid white for border points, red
    ''' for the goal points.
    ''' </summary>
    Private pola As New SolidBrush(Color.FromArgb(150, Color.White))
    Private bramka As New SolidBrush(Color.Red)
    Private aut As New SolidBrush(Color.White)
    ''' <summary>
    ''' True while player 1 has the turn; rysujlinie flips it and sets gracz to the same value,
    ''' which pan_Click and Timer2_Tick read to decide which side may move.
    ''' </summary>
    Private kolejczyja As Boolean = True
    ''' <summary>
    ''' Stays 0 while Form1_Load builds the board and becomes -1 afterwards; the checkbox handlers
    ''' redraw only once it is -1.
    ''' </summary>
    Private naStarcie As Double = 0
    ''' <summary>
    ''' The point the last segment ended on; every new segment starts here.
    ''' </summary>
    Dim myfocuspanel As Panel
    ''' <summary>
    ''' Holds the window's original extended style once CreateParams has first been read; -1 means
    ''' it is not stored yet.
    ''' </summary>
    Dim defaultEX As Integer = -1
    ''' <summary>
    ''' The connection most recently accepted by ListenBackground.
    ''' </summary>
    Private przyjetySocket As Socket
    'soket sieciowy
    Private gSocket As Socket = Nothing
    'kodowanie
    Private kodowanieOdbioru As Encoding = Encoding.Default
    Private kodowanieWysylania As Encoding = Encoding.Default
    ''' <summary>
    ''' True when a per-move time limit is active.
    ''' </summary>
    Private granaczas As Boolean = False
    Dim blokada As Boolean = False
    Dim gracz As Boolean = True
    ''' <summary>
    ''' Every segment drawn so far, as (start, end); rysujlinie searches it by panel name to tell
    ''' whether a point was already visited.
    ''' </summary>
    Dim listaLini As New List(Of Tuple(Of Panel, Panel))
    ''' <summary>
    ''' Count of moves still open from the current point, set by odblokujPanele and reduced in
    ''' rysujlinie; a value of 1 or less ends the game as blocked.
    ''' </summary>
    Private zliczaj As Integer
    Private imiegracz1 As String = "Gracz 1"
    Private imiegracz2 As String = "Gracz 2"
    ''' <summary>
    ''' Failed probes from Timer1; it only ever reaches 1 and selects orange for the first failure
    ''' and red after that.
    ''' </summary>
    Dim bledyPolaczenia As Integer = 0
    ''' <summary>
    ''' Picks the point for the automatic move when the countdown runs out.
    ''' </summary>
    Dim ran As New Random()

    ''' <summary>
    ''' Read by Windows Forms when the window handle is created. The style bit is added only outside
    ''' the designer and when menuform.WindowsXP is False; otherwise the stored original style is
    ''' restored, which relies on the first read having saved it.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' jeżeli nie mamy jeszcze zapamiętanego stylu rozszerzonego?
            If defaultEX = -1 Then
                defaultEX = cp.ExStyle ' to należy go zapamiętać
            End If
            If (Not Me.DesignMode) And (Not menuform.WindowsXP) Then
                cp.ExStyle = cp.ExStyle Or 33554432 ' to ustawiamy styl na taki z odpowiednim bitem
            Else
                ' a jeżeli nie to trzeba przywrócić domyślny
                cp.ExStyle = defaultEX
            End If
            ' na koniec przekazujemy modyfikacje obiektu cp do obiektu macierzystego
            Return cp
        End Get
    End Property


    ''' <summary>
    ''' Called from Form1_Load; a call while already listening stops the listener instead of
    ''' starting a second one.
    ''' </summary>
    Private Sub startserver()


        If gListening Then
            Me.StopListening()

        Else

            ' When the given socket reports Connected, a fresh socket is bound to every local
            ' address on gport; otherwise the given socket itself is put into the listening state.
            If gListeningSocket.Connected Then
                Dim pEP As New IPEndPoint(IPAddress.Any, gport)
                Me.gListeningSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                Me.gListeningSocket.Bind(pEP)
                Me.gListeningSocket.Listen(1000)
            Else
                Me.gListeningSocket.Listen(1000)
            End If


            ' The flags are set before the thread starts so ListenBackground does not see an old
            ' stop request and exit at once.
            Me.gListening = True
            Me.gStopListening = False
            Me.TextBox2.AppendText("Trwa nasłuchiwanie...." & vbCrLf)




            ' A background thread, so a thread blocked in Accept does not keep the process alive
            ' after the form closes.
            Dim pThread As Thread = New Thread(AddressOf ListenBackground)
            With pThread
                .IsBackground = True
                .Name = "Nasłuchiwanie na porcie: " & gport
            End With
            pThread.Start()
        End If

    End Sub

    ''' <summary>
    ''' Serves one connection at a time: each accepted socket is read, reported and answered before
    ''' Accept is called again. An exception from Accept, as when StopListening closes the socket,
    ''' ends the loop; the stop flag is checked only between connections.
    ''' </summary>
    Private Sub ListenBackground()
        While Not gStopListening
            Try
                Me.przyjetySocket = gListeningSocket.Accept()
            Catch ex As Exception
                Exit While
            End Try
            If przyjetySocket.Connected Then
                ReceiveBackground(Me.przyjetySocket)
            End If
        End While
        gListeningSocket.Close()
        gListening = False
    End Sub

    ''' <summary>
    ''' Handles one short message with a single Receive of at most 1024 bytes and a 500 ms timeout,
    ''' so a message is whatever arrives in that first read. On timeout, error or an empty read (the
    ''' peer closed) the socket is closed and nothing is reported.
    ''' </summary>
    Private Sub ReceiveBackground(pSocket As Socket)

        With pSocket
            .ReceiveTimeout = 500
        End With
        Dim pBufSize As Integer = 1024
        Dim pDataBuf(pBufSize - 1) As Byte
        Dim pLength As Integer = 0

        Try
            pLength = pSocket.Receive(pDataBuf, 0, pBufSize, SocketFlags.None)
        Catch ex As Exception

            If pSocket.Connected Then
                pSocket.Close()
            End If
            Exit Sub

        End Try


        If pLength < 1 OrElse Not pSocket.Connected Then
            If pSocket.Connected Then
                pSocket.Close()
            End If
            Exit Sub
        End If

        ' Trims the buffer to the bytes actually read; for example, a 7-byte move tag gives a
        ' 7-element array.
        Dim pData(pLength - 1) As Byte
        Array.Copy(pDataBuf, pData, pLength)

        Dim pSentOrReceivedData As New SentOrReceivedData With {
                                    .ActualBytes = pData
                                }
        ' Invoke blocks until the UI thread has processed the message, so the echo below goes out
        ' only after that handling has finished, including any message box it shows.
        ReportDoneReceiving_CrossThread(pSentOrReceivedData)


        Try
            ' The echo is what ConnectSendReceive on the peer waits for; it is how the "%1" probe
            ' learns that this side is reachable.
            pSocket.Send(pData)
            pSocket.Close()
        Catch ex As Exception
            If pSocket.Connected Then
                pSocket.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Setting the flag alone does not wake a thread blocked in Accept, so a throwaway connection
    ''' to this machine's own port is made first; ListenBackground accepts it, gets an empty read,
    ''' then sees the flag and ends. Any error, for example when nothing is listening, is ignored.
    ''' </summary>
    Private Sub StopListening()
        gStopListening = True

        Try
            Dim pIpAddr As IPAddress = IPAddress.Parse("127.0.0.1")
            Dim pEP As New IPEndPoint(pIpAddr, gport)

            Using pSocket As New Socket(AddressFamily.InterNetwork,
                                        SocketType.Stream,
                                        ProtocolType.Tcp)
                pSocket.Connect(pEP)
            End Using


            gListeningSocket.Close()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Lets the listener thread run ReportDoneReceiving on the UI thread, since that method changes
    ''' controls.
    ''' </summary>
    Private Delegate Sub ReportDoneReceiving_Delegate(pArg As Object)

    Private Sub ReportDoneReceiving_CrossThread(pArg As Object)
        If Me.InvokeRequired Then
            Me.Invoke(New GraSieciowa.ReportDoneReceiving_Delegate(AddressOf ReportDoneReceiving), New Object() {pArg})
        Else
            ReportDoneReceiving(pArg)
        End If
    End Sub


    ''' <summary>
    ''' Decodes the bytes with kodowanieOdbioru and dispatches on tags. The tests use Contains and
    ''' run in this order, so any text containing a tag is handled as that command, and only text
    ''' matching none is appended to the chat box. For the move and goal tags the panel name is the
    ''' text between the first and second '#'.
    ''' </summary>
    Private Sub ReportDoneReceiving(pArg As Object)
        ' unbox
        Dim pReceived As SentOrReceivedData = Nothing
        If pArg Is Nothing Then
            pReceived = New SentOrReceivedData
        Else
            pReceived = CType(pArg, SentOrReceivedData)
        End If
        Dim pData As Byte() = pReceived.ActualBytes
        Dim pCharBuff(kodowanieOdbioru.GetCharCount(pData, 0, pData.Length) - 1) As Char
        kodowanieOdbioru.GetChars(pData, 0, pData.Length, pCharBuff, 0)

        Dim pStringData As String = New String(pCharBuff)

        ' The liveness probe carries no content; the listener's echo is its only answer.
        If pStringData = "%1" Then

            Exit Sub

        End If

        ' Tag the client sends for its own move; it is replayed here through wybierz.
        If pStringData.Contains("7564#") Then


            Dim pArray As String() = pStringData.Split("#"c)
            wybierz(pArray(1))

        ElseIf pStringData.Contains("7565#") Then

            ' Tag the server sends for its own move.
            Dim pArray As String() = pStringData.Split("#"c)

            wybierz2(pArray(1))

        ElseIf pStringData.Contains("7566#") Then

            ' The left goal was entered on the peer, so player 2 won; this is the same message
            ' pan_Click2 shows there.
            Dim pArray As String() = pStringData.Split("#"c)

            wybierz3(pArray(1))
            MsgBox("Wygrał " & imiegracz2.ToString & " !!")

        ElseIf pStringData.Contains("7567#") Then

            ' The right goal was entered on the peer, so player 1 won.
            Dim pArray As String() = pStringData.Split("#"c)

            wybierz4(pArray(1))
            MsgBox("Wygrał " & imiegracz1.ToString & " !!")

        ElseIf pStringData.Contains("@$%#$%9899#") Then
            ' Surrender tag from Button3_Click: the receiving side is the winner, so the result
            ' panel takes this side's own colour.
            Timer2.Stop()
            koniecgryPoddalsie = True
            Panel3.Location = New Point((Panel_glowny.Width - Panel3.Width) / 2, (Panel_glowny.Height - Panel3.Height) / 2)
            Panel3.Visible = True
            Panel_glowny.Controls.Add(Panel3)
            If serwerczynie = False Then

                Label2.Text = "Gracz " & ksywkaPrzeciwnika & " poddał grę. Zwyciężyłeś!"
                Panel3.BackColor = kolorGracz2
                Me.BackColor = kolorGracz2
            Else
                Label2.Text = "Gracz " & ksywkaPrzeciwnika & " poddał grę. Zwyciężyłeś!"
                Panel3.BackColor = kolorGracz1
                Me.BackColor = kolorGracz1
            End If

            Panel3.BringToFront()
        ElseIf pStringData.Contains("@!!!!#") Then
            ' Leave notice sent by the peer's FormClosing: probing and listening stop, chat is
            ' disabled and the indicator turns red.
            Timer1.Stop()
            gStopListening = True

            Try
                StopListening()
                gListeningSocket.Close()
            Catch ex As Exception

            End Try
            Button2.Enabled = False
            TextBox3.Enabled = False

            MessageBox.Show("Gracz " & ksywkaPrzeciwnika & " opuścił grę.")
            gListening = False
            Panel5.BackgroundImage = My.Resources.ledCornerRed

        ElseIf pStringData.Contains("9991#") Then
            ' Handshake the client sends repeatedly from Form1_Load; on the server it starts the
            ' countdown for the first move.
            If granaczas = True Then
                Timer2.Start()
            End If
        Else

            Me.TextBox2.AppendText(pStringData & vbCrLf)

        End If

    End Sub


    ''' <summary>
    ''' Applies a move received from the peer: finds the panel by name (the last match wins), then
    ''' runs the same steps as pan_Click. An unknown name is ignored.
    ''' </summary>
    Private Sub wybierz(ByVal teren As String)
        Dim pans As Panel = Nothing
        For i As Integer = 0 To listaLokalizacji.Count - 1

            For k As Integer = 0 To listaLokalizacji(i).Count - 1
                If listaLokalizacji(i)(k).Name = teren Then
                    pans = listaLokalizacji(i)(k)
                Else

                End If
            Next
        Next
        If pans Is Nothing Then
            Exit Sub
        End If
        ' Order matters: odblokujPanele resets zliczaj and the enabled block before rysujlinie
        ' counts and draws.
        odblokujPanele(pans)
        pans.Enabled = False
        rysujlinie(pans)

    End Sub

    ''' <summary>
    ''' Same steps as wybierz; the two tags are kept apart only for dispatch.
    ''' </summary>
    Private Sub wybierz2(ByVal teren As String)
        Dim pans As Panel = Nothing

        For i As Integer = 0 To listaLokalizacji.Count - 1

            For k As Integer = 0 To listaLokalizacji(i).Count - 1
                If listaLokalizacji(i)(k).Name = teren Then
                    pans = listaLokalizacji(i)(k)
                Else

                End If
            Next
        Next

        If pans Is Nothing Then
            Exit Sub
        End If
        odblokujPanele(pans)
        pans.Enabled = False
        rysujlinie(pans)

    End Sub


    ''' <summary>
    ''' The name argument is not used; which goal is drawn depends only on which tag arrived.
    ''' </summary>
    Private Sub wybierz3(ByVal teren As String)
        rysujlinie(bramki_1)
    End Sub
    Private Sub wybierz4(ByVal teren As String)
        rysujlinie(bramki_2)
    End Sub

    ''' <summary>
    ''' Sends a chat line only after the probe gets an echo; the line is also added to the local
    ''' chat box.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim uzyskaneDane As Byte() = ConnectSendReceive(System.Text.Encoding.UTF8.GetBytes("%1"), Me.adresIpKlienta, Me.gport)
        If uzyskaneDane Is Nothing Then
            MessageBox.Show("Nastąpił problem z połączeniem.....")
        Else
            wyslijwiadomosc(mojaksywa & ": " & TextBox3.Text)
            Me.TextBox2.AppendText(mojaksywa & ": " & TextBox3.Text & vbCrLf)
            TextBox3.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Sends on a new connection without waiting: a failed connect drops the message silently, and
    ''' the peer's echo is not read before the socket is disposed. adresIpKlienta must be valid IP
    ''' text, since Parse throws otherwise.
    ''' </summary>
    Private Sub wyslijwiadomosc(ByVal msg As String)

        Dim pIpAddr As IPAddress = IPAddress.Parse(adresIpKlienta)
        Dim pEP As New IPEndPoint(pIpAddr, gport)
        Dim pTimeOutInMS As Integer = 500

        Using pSocket As New Socket(AddressFamily.InterNetwork,
                                    SocketType.Stream,
                                    ProtocolType.Tcp)

            Try
                pSocket.Connect(pEP)
            Catch ex As Exception
                Exit Sub
            End Try

            If Not pSocket.Connected Then
                Exit Sub
            End If

            pSocket.SendTimeout = pTimeOutInMS
            pSocket.Send(Me.kodowanieWysylania.GetBytes(msg))

            pSocket.ReceiveTimeout = pTimeOutInMS

        End Using
    End Sub

    ''' <summary>
    ''' Builds the board and starts the session. Order matters: the listener starts first so the
    ''' peer's handshake can be answered, bit and g must exist before the field and points are
    ''' drawn, and myfocuspanel must be set before the first odblokujPanele.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        MaximizeBox = False


        startserver()

        ' Each grid step is 49 px plus a margin: 11*49 + 50 = 589 by 7*49 + 50 = 393 px.
        Panel_glowny.Size = New Size(szerokosc * 49 + 50, wysokosc * 49 + 50)
        Panel_glowny.Location = New Point((Panel1.Width - Panel_glowny.Width) / 2, (Panel1.Height - Panel_glowny.Height) / 2)
        bit = New Bitmap(Panel_glowny.Width, Panel_glowny.Height)
        g = Graphics.FromImage(bit)

        generujLinieBoiska()
        generujPaneleGlowne()
        DodajBramki()
        Panel_glowny.Image = bit
        ' The starting point is the centre: column index Ceiling(10/2) = 5 (k = 6) and row
        ' Ceiling(7/2) = 4.
        myfocuspanel = listaLokalizacji(Math.Ceiling((szerokosc - 1) / 2))(Math.Ceiling((wysokosc) / 2))
        odblokujPanele(myfocuspanel)
        Label1.BackColor = Color.FromArgb(30, kolorGracz1)
        Label2.BackColor = Color.FromArgb(30, kolorGracz2)
        Panel_glowny.Visible = True
        ' Draws a fresh bitmap; the start dot is drawn just below, because naStarcie is still 0
        ' here and RysujBoisko skips it.
        RysujBoisko()

        Dim pedzel As New SolidBrush(Color.White)
        g.FillEllipse(pedzel, New Rectangle(myfocuspanel.Location.X, myfocuspanel.Location.Y, 10, 10))
        myfocuspanel.Enabled = False

        ' From here on the checkbox handlers may redraw the board.
        naStarcie = -1

        ' The client resends the handshake with no delay until the server echoes it, so its load
        ' does not finish until the server is listening.
        If serwerczynie = False Then
            Dim uzyskaneDane As Byte()


            uzyskaneDane = ConnectSendReceive(kodowanieWysylania.GetBytes("9991" & "#"), adresIpKlienta, gport)

            Do While uzyskaneDane Is Nothing OrElse uzyskaneDane.Length <= 0
                uzyskaneDane = ConnectSendReceive(kodowanieWysylania.GetBytes("9991" & "#"), adresIpKlienta, gport)

            Loop

        End If
        If czasNaRuch > 0 Then
            granaczas = True
        End If


        Label4.Text = czasNaRuch

        ' On both machines player 1 is the server and player 2 the client.
        If serwerczynie = True Then
            Label1.Text = mojaksywa
            Label2.Text = ksywkaPrzeciwnika

            imiegracz1 = mojaksywa
            imiegracz2 = ksywkaPrzeciwnika
        Else
            Label1.Text = ksywkaPrzeciwnika
            Label2.Text = mojaksywa

            imiegracz1 = ksywkaPrzeciwnika
            imiegracz2 = mojaksywa
        End If

        Panel_glowny.Enabled = True


        ' Player 1 moves first, so its label is fully opaque.
        Label1.BackColor = Color.FromArgb(255, kolorGracz1)
        Label2.BackColor = Color.FromArgb(30, kolorGracz2)
        ' The client's countdown starts here; the server's starts when the handshake arrives.
        If granaczas = True And serwerczynie = False Then
            Timer2.Start()
        End If
    End Sub


    ''' <summary>
    ''' Opens a connection, sends the bytes, then waits 500 ms for one reply of up to 1024 bytes.
    ''' Returns Nothing for an empty or unparseable address, a failed connect, or a receive error or
    ''' timeout; a peer that closes without replying gives an empty array instead of Nothing.
    ''' </summary>
    Private Function ConnectSendReceive(pSendData As Byte(), pIp As String, pPort As Integer) As Byte()
        If String.IsNullOrEmpty(pIp) Then
            Return Nothing
        End If

        Dim pIpAddr As IPAddress = Nothing
        If Not IPAddress.TryParse(pIp, pIpAddr) Then
            Return Nothing
        End If

        Dim pEP As New IPEndPoint(pIpAddr, pPort)
        Dim pTimeOutInMS As Integer = 500
        Dim pBufSize As Integer = 1024
        Dim pRet As Byte() = Nothing

        Using pSocket As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            Try
                pSocket.Connect(pEP)
            Catch ex As Exception
                Return Nothing
            End Try

            If Not pSocket.Connected Then
                Return Nothing
            End If

            pSocket.SendTimeout = pTimeOutInMS
            pSocket.Send(pSendData)
            pSocket.ReceiveTimeout = pTimeOutInMS

            Dim pReceivedDataBuffer As Byte() = New Byte(pBufSize - 1) {}
            Dim pReceivedBytes As Integer = 0
            'odbieramy dane 
            Try
                pReceivedBytes = pSocket.Receive(pReceivedDataBuffer, 0, pBufSize, SocketFlags.None)
            Catch ex As Exception
                Return Nothing
            End Try
            pRet = New Byte(pReceivedBytes - 1) {}
            Array.Copy(pReceivedDataBuffer, pRet, pReceivedBytes)
        End Using
        Return pRet
    End Function


    ''' <summary>
    ''' Click handler for every grid point. A move is made only after a probe succeeds, and only by
    ''' the side whose turn it is: the server when gracz is True, the client otherwise; a click
    ''' during the other side's turn does nothing. Only enabled panels raise clicks, so the block
    ''' set by the last odblokujPanele limits the choice to neighbours of the current point.
    ''' </summary>
    Public Sub pan_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If koniecgryPoddalsie = False Then

            Dim uzyskaneDane As Byte() = ConnectSendReceive(System.Text.Encoding.UTF8.GetBytes("%1"), adresIpKlienta, gport)
            If uzyskaneDane Is Nothing Then
                MessageBox.Show("Nastąpił problem z połączeniem.....")

            Else

                If gracz = True Then

                    If serwerczynie = True Then

                        odblokujPanele(CType(sender, Panel))
                        CType(sender, Panel).Enabled = False
                        ' The move is sent before the local redraw and any end-of-game message box
                        ' it may show.
                        wyslijwiadomosc("7565#" & CType(sender, Panel).Name)
                        rysujlinie(CType(sender, Panel))

                    End If
                Else
                    If serwerczynie = False Then

                        odblokujPanele(CType(sender, Panel))
                        CType(sender, Panel).Enabled = False

                        wyslijwiadomosc("7564#" & CType(sender, Panel).Name)
                        rysujlinie(CType(sender, Panel))

                    End If

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Records a move to pane and redraws the whole board. A point that is not on the border and
    ''' that no earlier segment touches passes the turn; a border point or an already visited point
    ''' lets the same player move again. It then disables every point joined to pane by a segment
    ''' and ends the game as blocked once zliczaj falls to 1 or below.
    ''' </summary>
    Private Sub rysujlinie(ByVal pane As Panel)


        ' A new bitmap on each call, so the board is rebuilt from listaLini instead of drawn over.
        bit = New Bitmap(Panel_glowny.Width, Panel_glowny.Height)
        g = Graphics.FromImage(bit)


        myfocuspanel.Enabled = False
        Dim pozycja As Integer = Math.Floor((wysokosc) / 2)
        generujLinieBoiska()

        ' Goals become clickable only from the three points next to them.
        If miejscaSpecjalnePrzyPramce_prawa.Contains(pane) Then
            bramki_2.Enabled = True
        Else
            bramki_2.Enabled = False
        End If

        If miejscaSpecjalnePrzyPramce_lewa.Contains(pane) Then
            bramki_1.Enabled = True
        Else
            bramki_1.Enabled = False
        End If
        Dim cl As Color
        If Not listaLokalizacjiaSpecjalna.Contains(pane) Then

            ' Checked before the new segment is added, so only earlier segments count as a visit.
            Dim czyWolny As Boolean = True
            For p = 0 To listaLini.Count - 1
                If listaLini(p).Item1.Name = pane.Name Or listaLini(p).Item2.Name = pane.Name Then
                    czyWolny = False
                End If
            Next
            If czyWolny = True Then

                If kolejczyja Then
                    kolejczyja = False
                    Label1.BackColor = Color.FromArgb(30, kolorGracz1)
                    Label2.BackColor = Color.FromArgb(255, kolorGracz2)
                    gracz = False
                    Me.BackColor = kolorGracz2
                    If granaczas = True Then
                        Label4.Text = czasNaRuch
                        Timer2.Start()
                    End If
                Else
                    kolejczyja = True
                    Label1.BackColor = Color.FromArgb(255, kolorGracz1)
                    Label2.BackColor = Color.FromArgb(30, kolorGracz2)
                    gracz = True
                    Me.BackColor = kolorGracz1
                    If granaczas = True Then
                        Label4.Text = czasNaRuch
                        Timer2.Start()
                    End If
                End If

            End If

        Else
            ' Border point: the entries up to two places either side of it in
            ' listaLokalizacjiaSpecjalna order are disabled. The ±1 indexes need no bounds check
            ' because the hidden corners at both ends of the list can never be the chosen point.
            Dim k As Integer = listaLokalizacjiaSpecjalna.IndexOf(pane)

            If Not k - 2 < 0 Then
                listaLokalizacjiaSpecjalna(k - 2).Enabled = False
            End If

            If k + 2 < listaLokalizacjiaSpecjalna.Count Then
                listaLokalizacjiaSpecjalna(k + 2).Enabled = False
            End If

            listaLokalizacjiaSpecjalna(k - 1).Enabled = False
            listaLokalizacjiaSpecjalna(k + 1).Enabled = False
            ' Two is taken off for those neighbours, on top of the per-segment count below.
            zliczaj -= 2
        End If

        listaLini.Add(Tuple.Create(myfocuspanel, pane))

        ' Example: a first move from the centre to the point above it gets zliczaj 9 from its full
        ' 3 by 3 block, and the one segment touching it brings that to 8.
        For o = 0 To listaLini.Count - 1
            If listaLini(o).Item1.Name = pane.Name Or listaLini(o).Item2.Name = pane.Name Then
                listaLini(o).Item2.Enabled = False
                listaLini(o).Item1.Enabled = False
                zliczaj -= 1
            End If

        Next

        ' kolejczyja already includes any turn change made above, so the player named is the one
        ' who now has to move.
        If zliczaj <= 1 Then
            If kolejczyja = True Then
                MessageBox.Show("Nie masz gdzie się ruszyć, " & imiegracz1.ToString & " przegrałeś!!", " Nie masz gdzie się ruszyć !!")

            Else
                MessageBox.Show("Nie masz gdzie się ruszyć, " & imiegracz2.ToString & " przegrałeś!!", " Nie masz gdzie się ruszyć  !!")
            End If
            Panel_glowny.Enabled = False


        End If
        ' All segments are drawn in the colour of the player now to move.
        Dim p1 As New Pen(Color.Black, 2)

        If kolejczyja = True Then
            p1 = New Pen(kolorGracz1, 2)
            cl = kolorGracz1
        Else
            p1 = New Pen(kolorGracz2, 2)
            cl = kolorGracz2
        End If
        For n = 0 To listaLini.Count - 1


            ' Adding 5 moves from a panel's top-left corner (k*49 - 5) to its grid point (k*49).
            g.DrawLine(p1, listaLini(n).Item1.Location.X + 5, listaLini(n).Item1.Location.Y + 5, listaLini(n).Item2.Location.X + 5, listaLini(n).Item2.Location.Y + 5)

        Next

        g.DrawLine(p1, myfocuspanel.Location.X + 5, myfocuspanel.Location.Y + 5, pane.Location.X + 5, pane.Location.Y + 5)

        ' Optional redraw of the grid points, in the same pattern as generujPaneleGlowne.
        If CheckBox1.Checked Then


            For k As Integer = 1 To szerokosc

                For m As Integer = 0 To wysokosc + 1
                    If k = 1 Or k = szerokosc Or m = 0 Or m = wysokosc + 1 Then

                        If m = Math.Ceiling((wysokosc) / 2) Then
                            g.FillEllipse(pola, New Rectangle(k * 49 - 5, m * 49 - 5, 10, 10))

                        Else
                            g.FillEllipse(aut, New Rectangle(k * 49 - 5, m * 49 - 5, 10, 10))

                        End If
                    Else
                        g.FillEllipse(pola, New Rectangle(k * 49 - 5, m * 49 - 5, 10, 10))

                    End If
                Next

            Next
        End If


        Dim pedzelSzary As New SolidBrush(Color.Gray)

        Dim c As New SolidBrush(cl)
        g.FillEllipse(bramka, New Rectangle(0, (pozycja + 1) * 49 - 5, 10, 10))
        g.FillEllipse(bramka, New Rectangle((szerokosc + 1) * 49 - 10, (pozycja + 1) * 49 - 5, 10, 10))

        ' Optional markers at the start point of every segment.
        If CheckBox3.Checked Then

            For a As Integer = 0 To listaLini.Count - 1


                g.FillEllipse(c, New Rectangle(listaLini(a).Item1.Location.X, listaLini(a).Item1.Location.Y, 10, 10))

            Next
        End If

        ' A gray dot marks the new current point.
        g.FillEllipse(pedzelSzary, New Rectangle(pane.Location.X, pane.Location.Y, 10, 10))

        Panel_glowny.Image = bit
        myfocuspanel = pane
        'gol kończy grę
        If pane Is bramki_1 Or pane Is bramki_2 Then
            ' The countdown stops, and koniecgryPoddalsie then blocks further grid clicks.
            Timer2.Stop()
            koniecgryPoddalsie = True
        End If

    End Sub
    ''' <summary>
    ''' Left goal clicked. It sits in player 1's frame, so player 2 is declared winner. It is
    ''' reachable only while bramki_1 is enabled, which rysujlinie allows only from the three
    ''' adjacent points.
    ''' </summary>
    Public Sub pan_Click2(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim uzyskaneDane As Byte() = ConnectSendReceive(System.Text.Encoding.UTF8.GetBytes("%1"), adresIpKlienta, gport)
        If uzyskaneDane Is Nothing Then
            MessageBox.Show("Nastąpił problem z połączeniem.....")

        Else
            wyslijwiadomosc("7566#" & CType(sender, Panel).Name)
            rysujlinie(CType(sender, Panel))
            MsgBox("Wygrał " & imiegracz2.ToString & " !!")
        End If
    End Sub
    ''' <summary>
    ''' Right goal clicked. It sits in player 2's frame, so player 1 is declared winner.
    ''' </summary>
    Public Sub pan_Click3(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim uzyskaneDane As Byte() = ConnectSendReceive(System.Text.Encoding.UTF8.GetBytes("%1"), adresIpKlienta, gport)
        If uzyskaneDane Is Nothing Then
            MessageBox.Show("Nastąpił problem z połączeniem.....")

        Else
            wyslijwiadomosc("7567#" & CType(sender, Panel).Name)
            rysujlinie(CType(sender, Panel))
            MsgBox("Wygrał " & imiegracz1.ToString & " !!")
        End If
    End Sub


    ''' <summary>
    ''' Paints the field into bit through g: the background, a 49 px grid, outer lines with a gap at
    ''' each goal mouth, the goal frames and the halfway line. With wysokosc 7, pozycja is 3, so the
    ''' side lines stop at 147 px and resume at 245 px, leaving the three middle rows open.
    ''' </summary>
    Private Sub generujLinieBoiska()
        Dim pozycja As Integer = Math.Floor((wysokosc) / 2)
        Dim p As New Pen(Color.FromArgb(191, 218, 229), 1)

        Dim zewn As New Pen(Color.White, 3)
        Dim trawnik As New SolidBrush(Color.MediumSeaGreen)
        g.FillRectangle(trawnik, New Rectangle(0, 0, bit.Width, bit.Height))

        For k As Integer = 0 To szerokosc + 1
            For m As Integer = 0 To wysokosc + 1
                g.DrawLine(p, 0, k * 49, Panel_glowny.Width, k * 49)
                g.DrawLine(p, k * 49, 0, k * 49, Panel_glowny.Height)
            Next
        Next


        g.DrawLine(zewn, 49, 0, Panel_glowny.Width - 49, 0)
        g.DrawLine(zewn, 49, (wysokosc + 1) * 49, Panel_glowny.Width - 49, (wysokosc + 1) * 49)
        g.DrawLine(zewn, 49, 0, 49, pozycja * 49)
        g.DrawLine(zewn, Panel_glowny.Width - 49, 0, Panel_glowny.Width - 49, pozycja * 49)
        g.DrawLine(zewn, 49, (wysokosc + 1 - pozycja) * 49, 49, (wysokosc + 1) * 49)
        g.DrawLine(zewn, Panel_glowny.Width - 49, (wysokosc + 1 - pozycja) * 49, Panel_glowny.Width - 49, (wysokosc + 1) * 49)
        ' The left goal frame is in player 1's colour, the right one in player 2's.
        Dim ram1 As New Pen(kolorGracz1, 3)

        g.DrawLine(ram1, 0, pozycja * 49, 49, pozycja * 49)
        g.DrawLine(ram1, 0, (pozycja + 2) * 49, 49, (pozycja + 2) * 49)
        g.DrawLine(ram1, 2, pozycja * 49, 2, (pozycja + 2) * 49)

        Dim ram2 As New Pen(kolorGracz2, 3)
        g.DrawLine(ram2, Panel_glowny.Width - 49, pozycja * 49, Panel_glowny.Width, pozycja * 49)
        g.DrawLine(ram2, Panel_glowny.Width - 49, (pozycja + 2) * 49, Panel_glowny.Width, (pozycja + 2) * 49)
        g.DrawLine(ram2, Panel_glowny.Width - 3, pozycja * 49, Panel_glowny.Width - 3, (pozycja + 2) * 49)
        ' Ceiling(11/2) = 6, so the halfway line is at x = 294, the column of the starting point.
        Dim srodekszerokiego As Integer = Math.Ceiling(Me.szerokosc / 2)

        g.DrawLine(zewn, srodekszerokiego * 49, 0, srodekszerokiego * 49, (wysokosc + 1) * 49)
        ' These decorations use fixed pixel values (98, 147, 245 and 294 are 2, 3, 5 and 6 grid
        ' steps) that line up only with the 7-row height.
        If CheckBox2.Checked Then

            g.DrawEllipse(zewn, srodekszerokiego * 49 - 40, (pozycja + 1) * 49 - 40, 80, 80)


            g.DrawLine(zewn, 49, 147, 98, 147)
            g.DrawLine(zewn, 49, 245, 98, 245)
            g.DrawLine(zewn, 98, 147, 98, 245)
            g.DrawLine(zewn, 49, 98, 147, 98)

            g.DrawLine(zewn, 49, 294, 147, 294)
            g.DrawLine(zewn, 147, 98, 147, 294)
            g.DrawArc(zewn, New Rectangle(108, 157, 80, 80), -90, 180)

            g.DrawLine(zewn, (szerokosc - 1) * 49, 147, szerokosc * 49, 147)
            g.DrawLine(zewn, (szerokosc - 1) * 49, 245, szerokosc * 49, 245)
            g.DrawLine(zewn, (szerokosc - 1) * 49, 147, (szerokosc - 1) * 49, 245)
            g.DrawLine(zewn, (szerokosc - 2) * 49, 98, szerokosc * 49, 98)
            g.DrawLine(zewn, (szerokosc - 2) * 49, 294, szerokosc * 49, 294)
            g.DrawLine(zewn, (szerokosc - 2) * 49, 98, (szerokosc - 2) * 49, 294)


            g.DrawArc(zewn, New Rectangle(((szerokosc - 3) * 49) + 10, 157, 80, 80), 90, 180)

            g.DrawArc(zewn, New Rectangle(24, -24, 49, 49), 0, 90)
            g.DrawArc(zewn, New Rectangle(24, (wysokosc) * 49 + 24, 49, 49), -90, 90)
            g.DrawArc(zewn, New Rectangle((szerokosc - 1) * 49 + 24, -24, 49, 49), 90, 90)
            g.DrawArc(zewn, New Rectangle((szerokosc - 1) * 49 + 24, (wysokosc) * 49 + 24, 49, 49), -180, 90)
        End If
    End Sub
    ''' <summary>
    ''' Creates one panel per grid point, adds each to listaLokalizacji and to the board control,
    ''' and sorts border points into the special and goal-adjacent lists. Dots are drawn into the
    ''' current bitmap as it goes.
    ''' </summary>
    Private Sub generujPaneleGlowne()

        For k As Integer = 1 To szerokosc
            Dim kolumna As New List(Of Panel)
            For i As Integer = 0 To wysokosc + 1
                Dim pane As New Panel
                With pane
                    ' A 20x20 panel whose top-left corner is 5 px before the grid point, so it
                    ' covers the drawn dot.
                    .Location = New Point(k * 49 - 5, i * 49 - 5)
                    .Size = New Size(20, 20)
                    .BackColor = Color.Transparent
                    ' The name is the lookup key used by wybierz and odblokujPanele and sent over
                    ' the network; k and i are joined without a separator, which stays unique
                    ' while the row number has one digit.
                    .Name = "panL_" & k.ToString & i.ToString
                    .Cursor = Cursors.Hand
                    AddHandler .Click, AddressOf pan_Click
                End With

                If k = 1 Or k = szerokosc Or i = 0 Or i = wysokosc + 1 Then

                    ' Middle-row edge points are the goal mouths and count as ordinary points, not
                    ' border points.
                    If i = Math.Ceiling((wysokosc) / 2) Then
                        g.FillEllipse(pola, New Rectangle(k * 49 - 5, i * 49 - 5, 10, 10))
                        kolumna.Add(pane)

                    Else
                        ' The four corners are hidden, so they can't be clicked, and the countdown
                        ' never picks them because it takes only visible panels.
                        If (k = 1 And i = 0) Or (k = 1 And i = wysokosc + 1) Or (k = szerokosc And i = 0) Or (k = szerokosc And i = wysokosc + 1) Then
                            pane.Visible = False

                        End If
                        g.FillEllipse(aut, New Rectangle(k * 49 - 5, i * 49 - 5, 10, 10))
                        listaLokalizacjiaSpecjalna.Add(pane)
                        kolumna.Add(pane)
                    End If
                Else
                    g.FillEllipse(pola, New Rectangle(k * 49 - 5, i * 49 - 5, 10, 10))
                    kolumna.Add(pane)
                End If
                If k = 1 Or k = szerokosc Or i = 0 Or i = wysokosc + 1 Then
                    ' Rows 3, 4 and 5; only the edge columns k = 1 and k = szerokosc get here,
                    ' since rows 0 and wysokosc + 1 are not among them.
                    If i = Math.Ceiling((wysokosc) / 2) Or i = Math.Ceiling((wysokosc) / 2) - 1 Or i = Math.Ceiling((wysokosc) / 2) + 1 Then
                        If k = 1 Then
                            miejscaSpecjalnePrzyPramce_lewa.Add(pane)
                        Else
                            miejscaSpecjalnePrzyPramce_prawa.Add(pane)
                        End If

                    End If
                End If

                Panel_glowny.Controls.Add(pane)
            Next
            listaLokalizacji.Add(kolumna)

        Next

    End Sub
    ''' <summary>
    ''' Goal panels start disabled; rysujlinie enables each one while the current point is next to
    ''' it.
    ''' </summary>
    Private Sub DodajBramki()

        Dim pozycja As Integer = Math.Floor((wysokosc) / 2)

        With bramki_1
            .Location = New Point(0, (pozycja + 1) * 49 - 5)
            .Size = New Size(10, 10)
            .BackColor = Color.Transparent
            .Name = "gol1"
            .Cursor = Cursors.Hand
            .Enabled = False
            AddHandler .Click, AddressOf pan_Click2
        End With
        With bramki_2
            .Location = New Point((szerokosc + 1) * 49 - 10, (pozycja + 1) * 49 - 5)
            .Size = New Size(10, 10)
            .BackColor = Color.Transparent
            .Name = "gol2"
            .Cursor = Cursors.Hand
            .Enabled = False
            AddHandler .Click, AddressOf pan_Click3
        End With

        g.FillEllipse(bramka, New Rectangle(0, (pozycja + 1) * 49 - 5, 10, 10))
        g.FillEllipse(bramka, New Rectangle((szerokosc + 1) * 49 - 10, (pozycja + 1) * 49 - 5, 10, 10))

        Panel_glowny.Controls.Add(bramki_1)
        Panel_glowny.Controls.Add(bramki_2)
    End Sub


    ''' <summary>
    ''' Finds the grid position of the given panel by name, enables exactly the panels in the 3 by 3
    ''' block around it and disables every other grid point; zliczaj gets the number enabled, the
    ''' panel itself included. At the grid edge the block is clipped, for example to 6 for a
    ''' non-corner point of an edge column. A name not found in the grid leaves the position at (0,
    ''' 0).
    ''' </summary>
    Private Sub odblokujPanele(ByRef WybranyPanel As Panel)

        Dim xx As Integer = 0
        Dim yy As Integer = 0
        zliczaj = 0

        For k As Integer = 0 To listaLokalizacji.Count - 1
            For m As Integer = 0 To listaLokalizacji(k).Count - 1
                If listaLokalizacji(k)(m).Name = WybranyPanel.Name Then

                    xx = k
                    yy = m
                End If
            Next
        Next

        For k As Integer = 0 To listaLokalizacji.Count - 1

            For m As Integer = 0 To listaLokalizacji(k).Count - 1
                If k >= (xx - 1) And k <= xx + 1 Then
                    If m >= (yy - 1) And m <= yy + 1 Then

                        listaLokalizacji(k)(m).Enabled = True
                        zliczaj += 1
                    Else

                        listaLokalizacji(k)(m).Enabled = False
                    End If
                Else
                    listaLokalizacji(k)(m).Enabled = False
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Redraws the field, all segments and the optional points and markers without recording a
    ''' move; Form1_Load and the checkbox handlers use it.
    ''' </summary>
    Private Sub RysujBoisko()

        bit = New Bitmap(Panel_glowny.Width, Panel_glowny.Height)
        g = Graphics.FromImage(bit)

        generujLinieBoiska()

        Dim p1 As New Pen(Color.Black, 2)
        Dim kols As Color
        If kolejczyja = True Then
            p1 = New Pen(kolorGracz1, 2)
            kols = kolorGracz1

        Else
            p1 = New Pen(kolorGracz2, 2)
            kols = kolorGracz2
        End If

        For n = 0 To listaLini.Count - 1

            g.DrawLine(p1, listaLini(n).Item1.Location.X + 4, listaLini(n).Item1.Location.Y + 4, listaLini(n).Item2.Location.X + 4, listaLini(n).Item2.Location.Y + 4)
        Next


        Dim c As New SolidBrush(kols)
        If CheckBox3.Checked Then
            For a As Integer = 0 To listaLini.Count - 1


                g.FillEllipse(c, New Rectangle(listaLini(a).Item1.Location.X, listaLini(a).Item1.Location.Y, 10, 10))

            Next
        End If


        If CheckBox1.Checked Then
            For k As Integer = 1 To szerokosc
                For m As Integer = 0 To wysokosc + 1
                    If k = 1 Or k = szerokosc Or m = 0 Or m = wysokosc + 1 Then

                        If m = Math.Ceiling((wysokosc) / 2) Then
                            g.FillEllipse(pola, New Rectangle(k * 49 - 5, m * 49 - 5, 10, 10))

                        Else
                            g.FillEllipse(aut, New Rectangle(k * 49 - 5, m * 49 - 5, 10, 10))

                        End If
                    Else
                        g.FillEllipse(pola, New Rectangle(k * 49 - 5, m * 49 - 5, 10, 10))

                    End If
                Next
            Next
        End If

        Dim pozycja As Integer = Math.Floor((wysokosc) / 2)

        g.FillEllipse(bramka, New Rectangle(0, (pozycja + 1) * 49 - 5, 10, 10))
        g.FillEllipse(bramka, New Rectangle((szerokosc + 1) * 49 - 10, (pozycja + 1) * 49 - 5, 10, 10))


        Panel_glowny.Image = bit

        ' During Form1_Load naStarcie is still 0, so there Form1_Load draws the start dot itself;
        ' after loading, the current point is marked white.
        If naStarcie = -1 Then
            Dim pedzel As New SolidBrush(Color.White)
            g.FillEllipse(pedzel, New Rectangle(myfocuspanel.Location.X, myfocuspanel.Location.Y, 10, 10))
            myfocuspanel.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Redraws only once Form1_Load has finished, since RysujBoisko relies on myfocuspanel and the
    ''' board being built.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If naStarcie = -1 Then
            RysujBoisko()
            Dim pedzel As New SolidBrush(Color.White)
            g.FillEllipse(pedzel, New Rectangle(myfocuspanel.Location.X, myfocuspanel.Location.Y, 10, 10))
            myfocuspanel.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same redraw rule as the other checkboxes; this one switches the field decorations.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If naStarcie = -1 Then

            RysujBoisko()
            Dim pedzel As New SolidBrush(Color.White)
            g.FillEllipse(pedzel, New Rectangle(myfocuspanel.Location.X, myfocuspanel.Location.Y, 10, 10))
            myfocuspanel.Enabled = False
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://strona-autora.example/")
    End Sub

    ''' <summary>
    ''' Same redraw rule; this one switches the segment start markers.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If naStarcie = -1 Then
            RysujBoisko()
            Dim pedzel As New SolidBrush(Color.White)
            g.FillEllipse(pedzel, New Rectangle(myfocuspanel.Location.X, myfocuspanel.Location.Y, 10, 10))
            myfocuspanel.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' This handler and GraSieciowa_FormClosing both handle FormClosing, so both run when the form
    ''' closes.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        menuform.Show()

    End Sub

    ''' <summary>
    ''' Tells the peer this side is leaving, only while the listener runs, then stops the listener
    ''' so the port is released.
    ''' </summary>
    Private Sub GraSieciowa_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Stop()
        If gListening Then
            wyslijwiadomosc("@!!!!#")
        End If
        gStopListening = True

        StopListening()
        menuform.Show()
    End Sub


    ''' <summary>
    ''' Periodic probe that drives the indicator: green on an echo, orange on the first failed
    ''' probe, red on every failure after that until an echo resets the count.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick

        Dim uzyskaneDane As Byte() = ConnectSendReceive(System.Text.Encoding.UTF8.GetBytes("%1"), adresIpKlienta, gport)
        If uzyskaneDane Is Nothing Then
            If bledyPolaczenia = 0 Then
                Panel5.BackgroundImage = My.Resources.ledCornerOrange
                bledyPolaczenia += 1
            Else
                Panel5.BackgroundImage = My.Resources.ledCornerRed
            End If

        Else
            bledyPolaczenia = 0
            Panel5.BackgroundImage = My.Resources.ledCornerGreen
        End If
    End Sub


    ''' <summary>
    ''' Surrender: after a successful probe and a Yes answer, the tag is sent and this side shows
    ''' its opponent as winner. The server is player 1, so it shows Panel3 in player 2's colour; the
    ''' client shows Panel2 in player 1's colour.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim uzyskaneDane As Byte() = ConnectSendReceive(System.Text.Encoding.UTF8.GetBytes("%1"), adresIpKlienta, gport)
        If uzyskaneDane Is Nothing Then
            MessageBox.Show("Nastąpił problem z połączeniem.....")
        Else
            If MessageBox.Show("Czy na pewno chcesz poddać grę ??", "Poddanie", System.Windows.Forms.MessageBoxButtons.YesNo) <> DialogResult.Yes Then
                Exit Sub
            End If
            wyslijwiadomosc("@$%#$%9899#")
            Timer2.Stop()
            koniecgryPoddalsie = True
            If serwerczynie = True Then
                Panel_glowny.Controls.Add(Panel3)

                Panel3.Location = New Point((Panel_glowny.Width - Panel3.Width) / 2, (Panel_glowny.Height - Panel3.Height) / 2)
                Panel3.Visible = True
                Label2.Text = "Gracz " & ksywkaPrzeciwnika & " zwyciężył!"
                Panel3.BackColor = kolorGracz2
                Me.BackColor = kolorGracz2
            Else
                Panel_glowny.Controls.Add(Panel2)
                Panel2.Location = New Point((Panel_glowny.Width - Panel3.Width) / 2, (Panel_glowny.Height - Panel3.Height) / 2)
                Panel2.Visible = True
                Label1.Text = "Gracz " & ksywkaPrzeciwnika & " zwyciężył!"
                Panel2.BackColor = kolorGracz1
                Me.BackColor = kolorGracz1
                Panel2.BringToFront()
            End If

            Panel3.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Countdown for the current move, kept as the text of Label4 and converted to and from a
    ''' number implicitly. At zero, the side whose turn it is makes a random move among the enabled,
    ''' visible grid points; on the other side the countdown is just reset. When no such point
    ''' exists, each side shows the stalemate panel naming its opponent.
    ''' </summary>
    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        Label4.Text -= 1
        If Label4.Text <= 0 Then
            Dim miejsca_pat As New List(Of Panel)
            Timer2.Stop()
            ' Goal panels are not in listaLokalizacji, so an automatic move never scores.
            For ii As Integer = 0 To listaLokalizacji.Count - 1

                For k As Integer = 0 To listaLokalizacji(ii).Count - 1
                    If listaLokalizacji(ii)(k).Enabled = True And listaLokalizacji(ii)(k).Visible = True Then
                        miejsca_pat.Add(listaLokalizacji(ii)(k))

                    End If
                Next

            Next


            Dim ppos As Panel = Nothing
            If miejsca_pat.Count > 0 Then
                ' Random.Next's upper bound is exclusive, so any index from 0 to Count - 1 can be
                ' picked.
                ppos = miejsca_pat(ran.Next(0, miejsca_pat.Count))
            End If
            If miejsca_pat.Count = 0 Then
                If serwerczynie Then
                    Panel3.Location = New Point((Panel_glowny.Width - Panel3.Width) / 2, (Panel_glowny.Height - Panel3.Height) / 2)
                    Panel3.Visible = True
                    Label2.Text = "Pat, " & ksywkaPrzeciwnika & " zwyciężył!"
                    Panel3.BackColor = kolorGracz2
                    Me.BackColor = kolorGracz2
                Else
                    Panel2.Location = New Point((Panel_glowny.Width - Panel3.Width) / 2, (Panel_glowny.Height - Panel3.Height) / 2)
                    Panel2.Visible = True
                    Label1.Text = "Pat, " & ksywkaPrzeciwnika & " zwyciężył!"
                    Panel2.BackColor = kolorGracz1
                    Me.BackColor = kolorGracz1
                End If

            Else

                If gracz = True Then

                    If serwerczynie = True Then
                        odblokujPanele(ppos)
                        ppos.Enabled = False
                        wyslijwiadomosc("7565#" & ppos.Name)
                        rysujlinie(ppos)
                    End If
                Else
                    If serwerczynie = False Then
                        odblokujPanele(ppos)
                        ppos.Enabled = False
                        wyslijwiadomosc("7564#" & ppos.Name)
                        rysujlinie(ppos)

                    End If

                End If
                ' The countdown restarts for the next move, whichever side moved.
                Label4.Text = czasNaRuch
                Timer2.Start()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Enter sends the chat line directly, without the probe Button2 makes first, and
    ''' SuppressKeyPress keeps the key out of the text box.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            wyslijwiadomosc(mojaksywa & ": " & TextBox3.Text)
            Me.TextBox2.AppendText(mojaksywa & ": " & TextBox3.Text & vbCrLf)
            TextBox3.Text = ""
        End If

    End Sub
End Class
