' Runs a two-sided line-drawing game on a pitch-shaped grid, where a human player and a computer
' opponent (mojeAI) extend one shared path point by point towards goals at the left and right
' edges. Form1_Load draws the pitch into a bitmap, creates a clickable Panel for every grid point,
' adds the two goal panels and enables the points around the centre start point. A click runs
' through odblokujPanele and then rysujlinie, which records the segment, decides whether the turn
' passes, checks for a blocked position and redraws everything. On the computer's turn rysujlinie
' calls wybierz, which feeds its chosen point back into rysujlinie, so repeated computer moves run
' as nested calls. These steps share state: listaLini, myfocuspanel, zliczaj, kolejczyja,
' KONIECGRY, and the bitmap and Graphics pair that every full redraw replaces.
Imports System.ComponentModel
Public Class Form2
    ''' <summary>
    ''' Holds the window's original extended style; -1 means it has not been captured yet, and the
    ''' first CreateParams call stores it.
    ''' </summary>
    Dim defaultEX As Integer = -1
    ''' <summary>
    ''' Outside the designer and when menuform.WindowsXP is False, it adds &amp;H2000000
    ''' (WS_EX_COMPOSITED), which makes Windows paint the form and its child controls
    ''' double-buffered; otherwise it returns the cached default style.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim params = MyBase.CreateParams
            If defaultEX = -1 Then
                'default style for fist time
                defaultEX = params.Exstyle
            End If

            If Not DesignMode And Not menuform.WindowsXP Then
                params.Exstyle = params.Exstyle Or &H2000000
            Else
                'for vs.net designer  to work properly
                params.Exstyle = defaultEX
            End If
            Return params
        End Get
    End Property
    ''' <summary>
    ''' Grid of point panels indexed as (x - 1)(y). There is one inner list per column x =
    ''' 1..szerokosc, each holding rows y = 0..wysokosc + 1, so the default board gives 11 lists of
    ''' 9 panels.
    ''' </summary>
    Private listaLokalizacji As New List(Of List(Of Panel))
    ''' <summary>
    ''' Border points in creation order, column by column and top to bottom, except the middle row
    ''' of each side column; rysujlinie treats landing on one as a bounce and blocks neighbours by
    ''' their index in this order.
    ''' </summary>
    Private listaLokalizacjiaSpecjalna As New List(Of Panel)
    Private listakliknietych As New List(Of List(Of Panel))
    Private listaLokalizacjiaGol As New List(Of Panel)
    ''' <summary>
    ''' Column 1 points at rows 3, 4 and 5 of the default board (Ceiling(7/2) ± 1); the left goal
    ''' panel is clickable only while the path ends on one of these.
    ''' </summary>
    Private miejscaSpecjalnePrzyPramce_lewa As New List(Of Panel)
    ''' <summary>
    ''' Same as the left list, for column szerokosc and the right goal panel.
    ''' </summary>
    Private miejscaSpecjalnePrzyPramce_prawa As New List(Of Panel)
    ''' <summary>
    ''' Goal panels placed at the outer left and right edges; their names "gol1" and "gol2" match no
    ''' grid point.
    ''' </summary>
    Dim bramki_1, bramki_2 As New Panel
    Dim wiel As Integer
    ''' <summary>
    ''' Field size in grid steps, with points 49 px apart; the grid adds one extra row above and
    ''' below (rows 0 and wysokosc + 1).
    ''' </summary>
    Dim wysokosc As Integer = 7
    Dim szerokosc As Integer = 11
    ''' <summary>
    ''' The bitmap shown as the board image and the Graphics that draws into it; every full redraw
    ''' replaces both, so drawing code must use the current g.
    ''' </summary>
    Dim bit As Bitmap
    Dim g As Graphics
    ''' <summary>
    ''' Semi-transparent white for playable dots; aut is solid white for border dots and bramka is
    ''' red for the goal dots.
    ''' </summary>
    Dim pola As New SolidBrush(Color.FromArgb(150, Color.White))
    Dim bramka As New SolidBrush(Color.Red)
    Dim aut As New SolidBrush(Color.White)
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MaximizeBox = False
        DoubleBuffered = True
        ' For 11 × 7 the board is 11*49+50 = 589 by 7*49+50 = 393 pixels, centred inside Panel1 on
        ' the next line.
        Panel_glowny.Size = New Drawing.Size((szerokosc * 49) + 50, (wysokosc * 49) + 50) 'plansza
        Panel_glowny.Location = New Drawing.Point((Panel1.Width - Panel_glowny.Width) / 2, (Panel1.Height - Panel_glowny.Height) / 2) 'lokalizacja
        ' The bitmap and its Graphics must exist before generujLinieBoiska, generujPaneleGlowne
        ' and DodajBramki run, because all three draw into g while building.
        bit = New Bitmap(Panel_glowny.Width, Panel_glowny.Height)
        g = Graphics.FromImage(bit)
        generujLinieBoiska()
        generujPaneleGlowne()
        DodajBramki()
        Panel_glowny.Image = bit
        ' Ceiling(10/2) = 5 is list index 5, i.e. column 6, and Ceiling(7/2) = 4 is row 4, the
        ' centre of the default board; odblokujPanele then enables its 3 × 3 neighbourhood and
        ' sets zliczaj.
        myfocuspanel = listaLokalizacji(Math.Ceiling((szerokosc - 1) / 2))(Math.Ceiling(wysokosc / 2)) 'pobieram pierwszy srodkowy panel ze wszystkich 
        odblokujPanele(myfocuspanel) 'odblokowanie pol 

        Panel1.Location = New Point(((Me.Width - Panel1.Width) / 2), Panel1.Location.Y)
        Label1.BackColor = Drawing.Color.FromArgb(30, kolorgracz1)
        Label2.BackColor = Drawing.Color.FromArgb(30, kolorgracz2)
        Panel_glowny.Visible = True
        ' RysujBoisko replaces the bitmap, so the white start dot is drawn afterwards on the new
        ' one. naStarcie becomes -1 only at the end, which is why RysujBoisko skipped that dot
        ' here; later redraws use the value to know the board exists.
        RysujBoisko()
        Dim pis As New SolidBrush(Color.White)
        g.FillEllipse(pis, New Rectangle(myfocuspanel.Location.X, myfocuspanel.Location.Y, 10, 10))
        myfocuspanel.Enabled = False
        naStarcie = -1
    End Sub

    Public Sub pan_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clicks count only on the player's turn and before a goal ends the game. odblokujPanele
        ' must run before rysujlinie because it resets zliczaj to the neighbour count of the new
        ' point, which rysujlinie then lowers.
        If kolejczyja And KONIECGRY = False Then

            Dim ss As Panel = sender
            odblokujPanele(ss)
            ss.Enabled = False
            rysujlinie(ss)
        End If
    End Sub

    ''' <summary>
    ''' Computer move: a new mojeAI receives the board lists and goal panels and picks a panel
    ''' starting from myfocuspanel. If it returns the current panel itself (compared by name), the
    ''' computer has no move and this is reported as a stalemate loss for imiegracz2. Otherwise the
    ''' chosen panel goes through the same odblokujPanele, disable and rysujlinie sequence as a
    ''' player click.
    ''' </summary>
    Private Sub wybierz()
        Dim w As New mojeAI
        w.listaLokalizacji = listaLokalizacji
        w.listaLokalizacjiaSpecjalna = listaLokalizacjiaSpecjalna
        w.listakliknietych = listakliknietych
        w.listaLokalizacjiaGol = listaLokalizacjiaGol
        w.miejscaSpecjalnePrzyPramce_lewa = miejscaSpecjalnePrzyPramce_lewa
        w.miejscaSpecjalnePrzyPramce_prawa = miejscaSpecjalnePrzyPramce_prawa
        w.bramki_1 = bramki_1
        w.bramki_2 = bramki_2

        Dim ra As Panel = w.WybierzPanel(myfocuspanel)
        If ra.Name = myfocuspanel.Name Then
            MessageBox.Show("Pat, " & imiegracz2.ToString & " przegrał!!", " Pat !!")
        Else
            ' bramki_1 is the left goal, drawn in the player's colour, so reaching it wins for the
            ' computer and ends the game.
            If ra.Name = bramki_1.Name Then KONIECGRY = True
            odblokujPanele(ra)
            ra.Enabled = False
            rysujlinie(ra)
            ' The message comes after rysujlinie so the final segment is already on screen.
            If ra.Name = bramki_1.Name Then MsgBox("Wygrał " & imiegracz2.ToString & " !!")
        End If
    End Sub

    ''' <summary>
    ''' Applies one move from myfocuspanel to pane and redraws the board from scratch. It enables
    ''' the goal panels for goal-side points, decides whether the turn passes and blocks border
    ''' neighbours. It then records the segment, subtracts used directions from zliczaj, reports a
    ''' blocked position and redraws all lines and markers. Finally it moves the focus and, on the
    ''' computer's turn, calls wybierz, which calls back into this method.
    ''' </summary>
    Private Sub rysujlinie(ByVal pane As Panel)
        bit = New Bitmap(Panel_glowny.Width, Panel_glowny.Height)
        g = Graphics.FromImage(bit)
        myfocuspanel.Enabled = False
        Dim srodek As Integer = Math.Floor(wysokosc / 2)
        generujLinieBoiska()

        ' A goal panel is clickable only right after a move onto one of the three points facing
        ' it; any other move disables both goals again.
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

        ' The turn passes only when pane is not a special border point and no earlier segment
        ' touches it. The check runs before this move's segment is added, so landing on a border
        ' point or a visited point keeps the same side moving.
        If listaLokalizacjiaSpecjalna.Contains(pane) = False Then 'jeśli normal to true jeśli aut/pram to wejdzie
            Dim spr = True
            For n = 0 To listaLini.Count - 1
                If listaLini(n).Item1.Name = pane.Name Or listaLini(n).Item2.Name = pane.Name Then
                    spr = False
                End If
            Next

            If spr Then
                If kolejczyja = True Then
                    kolejczyja = False
                    Label1.BackColor = Drawing.Color.FromArgb(30, kolorgracz1)
                    Label2.BackColor = Drawing.Color.FromArgb(255, kolorgracz2)
                Else
                    kolejczyja = True
                    Label1.BackColor = Drawing.Color.FromArgb(255, kolorgracz1)
                    Label2.BackColor = Drawing.Color.FromArgb(30, kolorgracz2)
                End If
            End If
        Else 'dla pjĄ zaciemnianie
            ' With the default size, column 1 fills indexes 0–7 (rows 0–3 and 5–8), and each
            ' column x = 2..10 adds its top and then its bottom point. The top point of column 5
            ' is therefore index 14: ±2 gives the top points of columns 4 and 6, and ±1 gives the
            ' bottom points of columns 4 and 5. All four are disabled and zliczaj drops by 2.
            Dim myIndex As Integer = listaLokalizacjiaSpecjalna.IndexOf(pane)
            If (myIndex - 2 >= 0) Then
                listaLokalizacjiaSpecjalna(myIndex - 2).Enabled = False
            End If
            If (myIndex + 2 < listaLokalizacjiaSpecjalna.Count) Then
                listaLokalizacjiaSpecjalna(myIndex + 2).Enabled = False
            End If
            listaLokalizacjiaSpecjalna(myIndex - 1).Enabled = False
            listaLokalizacjiaSpecjalna(myIndex + 1).Enabled = False
            zliczaj -= 2
        End If

        'dodawnie do listy linii
        listaLini.Add(Tuple.Create(Of Panel, Panel)(myfocuspanel, pane))


        ' Every recorded segment touching pane, including the one just added, disables both of its
        ' ends and lowers zliczaj by one. For example, from a fresh interior point with 9 enabled
        ' cells (itself included), the new segment leaves 8.
        For n = 0 To listaLini.Count - 1
            If listaLini(n).Item1.Name = pane.Name Or listaLini(n).Item2.Name = pane.Name Then
                listaLini(n).Item2.Enabled = False
                listaLini(n).Item1.Enabled = False
                zliczaj -= 1
            End If
        Next


        ' A zliczaj of 1 or less means nothing is left beyond the point itself. kolejczyja already
        ' names the side to move, so that side is told it lost and the whole board is disabled.
        If zliczaj <= 1 Then
            If kolejczyja Then
                MessageBox.Show("Nie masz gdzie się ruszyć, " & imiegracz1.ToString & " przegrałeś!!", " Nie masz gdzie się ruszyć !!")
            Else
                MessageBox.Show("Nie masz gdzie się ruszyć, " & imiegracz2.ToString & " przegrałeś!!", " Nie masz gdzie się ruszyć  !!")
            End If

            Panel_glowny.Enabled = False
        End If

        'rysowanie linii
        Dim p As Pen = New Pen(Color.Black, 2)
        ' All segments are redrawn with a single pen: the colour of the side now to move or, once
        ' KONIECGRY is set by a goal, the other side's colour.
        Dim col As Color
        If kolejczyja Then
            If KONIECGRY = False Then
                p = New Pen(kolorgracz1, 2)
                col = kolorgracz1
            Else
                p = New Pen(kolorgracz2, 2)
                col = kolorgracz2
            End If
        Else
            If KONIECGRY = False Then
                p = New Pen(kolorgracz2, 2)
                col = kolorgracz2
            Else
                p = New Pen(kolorgracz1, 2)
                col = kolorgracz1
            End If
        End If

        For n = 0 To listaLini.Count - 1
            g.DrawLine(p, listaLini(n).Item1.Location.X + 5, listaLini(n).Item1.Location.Y + 5, listaLini(n).Item2.Location.X + 5, listaLini(n).Item2.Location.Y + 5)
        Next

        'dodawanie ostatniej
        g.DrawLine(p, myfocuspanel.Location.X + 5, myfocuspanel.Location.Y + 5, pane.Location.X + 5, pane.Location.Y + 5)

        'koniec szukania kolo wszystkich kliknietych
        If CheckBox1.Checked Then
            ' With CheckBox1 checked, dots are repainted on top of the lines using the same colour
            ' rules as generujPaneleGlowne.
            For x = 1 To szerokosc
                For y = 0 To wysokosc + 1
                    If x = 1 Or x = szerokosc Or y = 0 Or y = wysokosc + 1 Then
                        If y = Math.Ceiling(wysokosc / 2) Then
                            g.FillEllipse(pola, New Rectangle((x * 49) - 5, (y * 49) - 5, 10, 10))
                        Else
                            g.FillEllipse(aut, New Rectangle((x * 49) - 5, (y * 49) - 5, 10, 10))
                        End If
                    Else
                        g.FillEllipse(pola, New Rectangle((x * 49) - 5, (y * 49) - 5, 10, 10))
                    End If
                Next
            Next
        End If

        Dim pola_pr As New SolidBrush(Color.Gray)
        Dim zasieg As New SolidBrush(col)
        ' The goal dots are redrawn because generujLinieBoiska repainted the whole bitmap. With
        ' CheckBox3 checked, a dot in the pen colour marks the start of every segment, and the
        ' gray dot marks pane as the new position.
        g.FillEllipse(bramka, New Rectangle(0, ((srodek + 1) * 49) - 5, 10, 10))
        g.FillEllipse(bramka, New Rectangle(((szerokosc + 1) * 49) - 10, ((srodek + 1) * 49) - 5, 10, 10))
        If CheckBox3.Checked Then
            For n = 0 To listaLini.Count - 1
                g.FillEllipse(zasieg, New Rectangle(listaLini(n).Item1.Location.X, listaLini(n).Item1.Location.Y, 10, 10))
            Next
        End If
        g.FillEllipse(pola_pr, New Rectangle(pane.Location.X, pane.Location.Y, 10, 10))
        Panel_glowny.Image = bit
        ' myfocuspanel may change only after drawing, since the code above uses it as the start of
        ' the new segment.
        myfocuspanel = pane 'ostatnio kliknięta
        ' Once KONIECGRY is set by a goal, no further computer move starts.
        If KONIECGRY = False Then
            'sprwadzenie czy ai ma 
            If Not kolejczyja Then
                wybierz()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Left goal clicked. KONIECGRY is set before rysujlinie, so the pen takes the ended-game
    ''' colour and wybierz is not called; imiegracz2 is then declared the winner. sender reaches
    ''' rysujlinie through an implicit conversion to Panel.
    ''' </summary>
    Public Sub pan_Click2(ByVal sender As Object, ByVal e As System.EventArgs)
        KONIECGRY = True
        rysujlinie(sender)
        MsgBox("Wygrał " & imiegracz2.ToString & " !!")
    End Sub
    ''' <summary>
    ''' Right goal clicked: the same sequence as pan_Click2, but imiegracz1 wins.
    ''' </summary>
    Public Sub pan_Click3(ByVal sender As Object, ByVal e As System.EventArgs)
        KONIECGRY = True
        rysujlinie(sender)
        MsgBox("Wygrał " & imiegracz1.ToString & " !!")

    End Sub
    ''' <summary>
    ''' Repaints the whole pitch into g: grass, a light grid every 49 px, white outer lines, goal
    ''' frames in the two player colours and the halfway line, plus optional decorations. The player
    ''' colours are read here, so a colour change appears at the next full redraw.
    ''' </summary>
    Private Sub generujLinieBoiska()
        Dim srodek As Integer = Math.Floor(wysokosc / 2)
        Dim pioz As Pen = New Pen(Color.FromArgb(191, 218, 229), 1)
        'rysowanie main boiska
        Dim myMainBoisko As Pen = New Pen(Drawing.Color.White, 3)
        Dim trawnik As New SolidBrush(Color.MediumSeaGreen)

        g.FillRectangle(trawnik, New Rectangle(0, 0, bit.Width, bit.Height))
        For i = 0 To szerokosc + 1
            For j = 0 To wysokosc + 1
                g.DrawLine(pioz, 0, i * 49, Panel_glowny.Width, i * 49)
                g.DrawLine(pioz, i * 49, 0, i * 49, Panel_glowny.Height)
            Next
        Next
        'rysowanie głównych linii boiska
        g.DrawLine(myMainBoisko, 49, 0, Panel_glowny.Width - 49, 0)
        g.DrawLine(myMainBoisko, 49, (wysokosc + 1) * 49, Panel_glowny.Width - 49, (wysokosc + 1) * 49)

        ' Side lines run from the top down to row srodek and from row wysokosc + 1 - srodek to the
        ' bottom. With wysokosc 7 that leaves 147 to 245 px (rows 3 to 5) open in front of the
        ' goal.
        g.DrawLine(myMainBoisko, 49, 0, 49, srodek * 49)
        g.DrawLine(myMainBoisko, Panel_glowny.Width - 49, 0, Panel_glowny.Width - 49, srodek * 49)
        g.DrawLine(myMainBoisko, 49, (wysokosc + 1 - srodek) * 49, 49, (wysokosc + 1) * 49)
        g.DrawLine(myMainBoisko, Panel_glowny.Width - 49, (wysokosc + 1 - srodek) * 49, Panel_glowny.Width - 49, (wysokosc + 1) * 49)

        'rysowanie bramek
        Dim bramkaL As New Pen(kolorgracz1, 3)
        g.DrawLine(bramkaL, 0, srodek * 49, 49, srodek * 49)
        g.DrawLine(bramkaL, 0, (srodek + 2) * 49, 49, (srodek + 2) * 49)
        g.DrawLine(bramkaL, 2, srodek * 49, 2, (srodek + 2) * 49)
        Dim bramkaP As New Pen(kolorgracz2, 3)
        g.DrawLine(bramkaP, Panel_glowny.Width - 49, srodek * 49, Panel_glowny.Width, srodek * 49)
        g.DrawLine(bramkaP, Panel_glowny.Width - 49, (srodek + 2) * 49, Panel_glowny.Width, (srodek + 2) * 49)
        g.DrawLine(bramkaP, Panel_glowny.Width - 3, srodek * 49, Panel_glowny.Width - 3, (srodek + 2) * 49)
        'rysowanie linii na srodku
        Dim srodekszerokiego As Integer = Math.Ceiling(szerokosc / 2)
        ' The halfway line is at column Ceiling(11/2) = 6, i.e. 294 px, the column of the start
        ' point.
        g.DrawLine(myMainBoisko, srodekszerokiego * 49, 0, srodekszerokiego * 49, (wysokosc + 1) * 49)
        ' The box lines use fixed rows 2, 3, 5 and 6, so they frame the goal only while wysokosc
        ' is 7.
        If CheckBox2.Checked Then
            'rysowanie kólke na środku
            g.DrawEllipse(myMainBoisko, srodekszerokiego * 49 - 40, (srodek + 1) * 49 - 40, 80, 80)
            'rysowanie ramki w pilce nozenej
            g.DrawLine(myMainBoisko, 49, 3 * 49, 98, 3 * 49)
            g.DrawLine(myMainBoisko, 49, 5 * 49, 98, 5 * 49)
            g.DrawLine(myMainBoisko, 98, 3 * 49, 98, 5 * 49)

            g.DrawLine(myMainBoisko, 49, 2 * 49, 147, 2 * 49)
            g.DrawLine(myMainBoisko, 49, 6 * 49, 147, 6 * 49)
            g.DrawLine(myMainBoisko, 147, 2 * 49, 147, 6 * 49)

            g.DrawArc(myMainBoisko, New Rectangle(2 * 49 + 10, 3 * 49 + 10, 80, 80), -90, 180)

            'prawa strona
            g.DrawLine(myMainBoisko, (szerokosc - 1) * 49, 3 * 49, szerokosc * 49, 3 * 49)
            g.DrawLine(myMainBoisko, (szerokosc - 1) * 49, 5 * 49, szerokosc * 49, 5 * 49)
            g.DrawLine(myMainBoisko, (szerokosc - 1) * 49, 3 * 49, (szerokosc - 1) * 49, 5 * 49)

            g.DrawLine(myMainBoisko, (szerokosc - 2) * 49, 2 * 49, szerokosc * 49, 2 * 49)
            g.DrawLine(myMainBoisko, (szerokosc - 2) * 49, 6 * 49, szerokosc * 49, 6 * 49)
            g.DrawLine(myMainBoisko, (szerokosc - 2) * 49, 2 * 49, (szerokosc - 2) * 49, 6 * 49)

            g.DrawArc(myMainBoisko, New Rectangle((szerokosc - 3) * 49 + 10, 3 * 49 + 10, 80, 80), 90, 180)

            'góRY ROGI
            g.DrawArc(myMainBoisko, New Rectangle(49 \ 2, -49 \ 2, 49, 49), 0, 90)
            g.DrawArc(myMainBoisko, New Rectangle(49 \ 2, wysokosc * 49 + 49 \ 2, 49, 49), -90, 90)
            g.DrawArc(myMainBoisko, New Rectangle((szerokosc - 1) * 49 + 49 \ 2, -49 \ 2, 49, 49), 90, 90)
            g.DrawArc(myMainBoisko, New Rectangle((szerokosc - 1) * 49 + 49 \ 2, wysokosc * 49 + 49 \ 2, 49, 49), -180, 90)
        End If
    End Sub

    ''' <summary>
    ''' Creates one transparent 20 × 20 Panel per grid point, named "panL_x^y^", and fills the
    ''' lists. These names are the identity that odblokujPanele, rysujlinie and wybierz compare.
    ''' Every point, hidden ones included, goes into listaLokalizacji, so a point's row index equals
    ''' its y.
    ''' </summary>
    Private Sub generujPaneleGlowne()
        For x = 1 To szerokosc
            Dim myPlistpaneli As New List(Of Panel)
            For y = 0 To wysokosc + 1
                Dim pane As New Panel

                With pane
                    .Location = New Point((x * 49) - 5, (y * 49) - 5)
                    .Size = New Drawing.Size(20, 20)
                    .BackColor = Drawing.Color.Transparent
                    .Name = "panL_" & x.ToString & "^" & y.ToString & "^"
                    .Cursor = Cursors.Hand
                    AddHandler .Click, AddressOf pan_Click
                End With

                'rysowanie kropkek
                If x = 1 Or x = szerokosc Or y = 0 Or y = wysokosc + 1 Then
                    If y = Math.Ceiling(wysokosc / 2) Then
                        g.FillEllipse(pola, New Rectangle((x * 49) - 5, (y * 49) - 5, 10, 10))
                        myPlistpaneli.Add(pane)
                    Else ' wyłączanie spec lok na ranaljach
                        If (x = 1 And y = 0) Or (x = 1 And y = wysokosc + 1) Or (x = szerokosc And y = 0) Or (x = szerokosc And y = wysokosc + 1) Then
                            pane.Visible = False
                            pane.Enabled = False
                        End If
                        g.FillEllipse(aut, New Rectangle((x * 49) - 5, (y * 49) - 5, 10, 10))
                        listaLokalizacjiaSpecjalna.Add(pane)
                        myPlistpaneli.Add(pane)
                    End If
                Else
                    g.FillEllipse(pola, New Rectangle((x * 49) - 5, (y * 49) - 5, 10, 10))
                    myPlistpaneli.Add(pane)
                End If
                'dodawanie pramek
                If x = 1 Or x = szerokosc Or y = 0 Or y = wysokosc + 1 Then
                    ' Rows 3, 4 and 5 of columns 1 and szerokosc become goal-side points; the top
                    ' and bottom rows never reach these y values.
                    If y = Math.Ceiling(wysokosc / 2) Or y = Math.Ceiling(wysokosc / 2) - 1 Or y = Math.Ceiling(wysokosc / 2) + 1 Then
                        If x = 1 Then
                            miejscaSpecjalnePrzyPramce_lewa.Add(pane)
                        Else
                            miejscaSpecjalnePrzyPramce_prawa.Add(pane)
                        End If
                    End If
                End If
                Panel_glowny.Controls.Add(pane)
            Next
            listaLokalizacji.Add(myPlistpaneli)
        Next
    End Sub
    ''' <summary>
    ''' Both goal panels sit at row srodek + 1 (y = 4 × 49 − 5 = 191 px for height 7). They start
    ''' disabled, and only rysujlinie enables them.
    ''' </summary>
    Private Sub DodajBramki()
        Dim srodek As Integer = Math.Floor(wysokosc / 2)
        With bramki_1
            .Location = New Point(0, ((srodek + 1) * 49) - 5)
            .Size = New Drawing.Size(10, 10)
            .BackColor = Drawing.Color.Transparent
            .Name = "gol1"
            .Cursor = Cursors.Hand
            .Enabled = False
            AddHandler .Click, AddressOf pan_Click2
        End With

        With bramki_2
            .Location = New Point((szerokosc + 1) * 49 - 10, ((srodek + 1) * 49) - 5)
            .Size = New Drawing.Size(10, 10)
            .BackColor = Drawing.Color.Transparent
            .Name = "gol2"
            .Cursor = Cursors.Hand
            .Enabled = False
            AddHandler .Click, AddressOf pan_Click3
        End With

        g.FillEllipse(bramka, New Rectangle(0, ((srodek + 1) * 49) - 5, 10, 10))
        g.FillEllipse(bramka, New Rectangle(((szerokosc + 1) * 49) - 10, ((srodek + 1) * 49) - 5, 10, 10))

        Panel_glowny.Controls.Add(bramki_1)
        Panel_glowny.Controls.Add(bramki_2)
    End Sub



    'do kliknietego panelu odblokowanie tylko kolo niego nie wszystkich
    Dim zliczaj As Integer
    ''' <summary>
    ''' First finds WybranyPanel's indexes by name; if no name matches, xx and yy stay 0. It then
    ''' enables exactly the panels in the 3 × 3 block around that point and disables all others.
    ''' zliczaj ends as the size of that block, the point itself included: 9 inside, 6 on an edge
    ''' column or row and 4 in a corner, and rysujlinie later subtracts blocked directions from it.
    ''' </summary>
    Private Sub odblokujPanele(ByRef WybranyPanel As Panel)
        Dim xx As Integer = 0
        Dim yy As Integer = 0
        zliczaj = 0
        For x = 0 To listaLokalizacji.Count - 1
            For y = 0 To listaLokalizacji(x).Count - 1
                If listaLokalizacji(x)(y).Name = WybranyPanel.Name Then
                    xx = x
                    yy = y
                End If
            Next
        Next

        For x = 0 To listaLokalizacji.Count - 1
            For y = 0 To listaLokalizacji(x).Count - 1
                'xx -1 x-1 y-1
                If x >= xx - 1 And x <= xx + 1 Then
                    If y >= yy - 1 And y <= yy + 1 Then
                        listaLokalizacji(x)(y).Enabled = True

                        zliczaj += 1
                    Else
                        listaLokalizacji(x)(y).Enabled = False

                    End If
                Else
                    listaLokalizacji(x)(y).Enabled = False

                End If

            Next
        Next
    End Sub


    ''' <summary>
    ''' The first click sets the labels for player 1's turn, enables the board and relabels the
    ''' button Restart. Any later click restarts the whole application; RysujBoisko runs in both
    ''' cases.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel_glowny.Enabled = True
        Label1.BackColor = Drawing.Color.FromArgb(255, kolorgracz1)
        Label2.BackColor = Drawing.Color.FromArgb(30, kolorgracz2)
        RysujBoisko()
        If Button1.Text = "Restart" Then
            Application.Restart()
        Else
            Button1.Text = "Restart"
            MessageBox.Show("Zaczyna " & imiegracz1.ToString & " !!", "Start!!")
        End If

    End Sub
    ''' <summary>
    ''' Display names and colours of the two sides: label 1 and the left goal frame belong to the
    ''' human player, and label 2 belongs to the computer.
    ''' </summary>
    Dim imiegracz1 As String = "Gracz 1", imiegracz2 As String = "Komputer"
    Dim kolorgracz1 As Color = Color.Orange, kolorgracz2 As Color = Color.DodgerBlue
    ''' <summary>
    ''' The prompt repeats until a non-empty name is entered; InputBox returns an empty string on
    ''' Cancel, so Cancel asks again. The colour dialog starts from the label's current colour. The
    ''' new colour is shown at full alpha on player 1's turn and faint (alpha 30) otherwise.
    ''' </summary>
    Private Sub Label1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseClick
        Do
            Dim zaw As String = InputBox("Wpisz imię pierwszego gracza.", "Imię gracz 1")
            If Not zaw = "" Then
                imiegracz1 = zaw
                Label1.Text = zaw
                ColorDialog1.Color = Label1.BackColor
                Try
                    With ColorDialog1
                        If .ShowDialog = Windows.Forms.DialogResult.OK Then
                            kolorgracz1 = ColorDialog1.Color
                            If kolejczyja Then
                                Label1.BackColor = Drawing.Color.FromArgb(255, kolorgracz1)
                            Else
                                Label1.BackColor = Drawing.Color.FromArgb(30, kolorgracz1)
                            End If
                        End If
                    End With
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
                Exit Do
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Only the computer side's colour can be changed here, and its label is always set to the
    ''' faint alpha.
    ''' </summary>
    Private Sub Label2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseClick
        ColorDialog1.Color = Label2.BackColor
        Try
            With ColorDialog1
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    kolorgracz2 = ColorDialog1.Color
                    Label2.BackColor = Drawing.Color.FromArgb(30, kolorgracz2)
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Full redraw without a move: a new bitmap, the pitch, all segments from listaLini and the
    ''' optional markers, with the pen colour chosen by the same rule as rysujlinie. The white dot
    ''' for myfocuspanel is drawn only after Form1_Load has set naStarcie to -1.
    ''' </summary>
    Private Sub RysujBoisko()
        bit = New Bitmap(Panel_glowny.Width, Panel_glowny.Height)
        g = Graphics.FromImage(bit)
        generujLinieBoiska()

        Dim p As Pen = New Pen(Color.Black, 2)
        Dim col As Color
        If kolejczyja Then
            If KONIECGRY = False Then
                p = New Pen(kolorgracz1, 2)
                col = kolorgracz1
            Else
                p = New Pen(kolorgracz2, 2)
                col = kolorgracz2
            End If
        Else
            If KONIECGRY = False Then
                p = New Pen(kolorgracz2, 2)
                col = kolorgracz2
            Else
                p = New Pen(kolorgracz1, 2)
                col = kolorgracz1
            End If
        End If

        'rysowanie linii
        For n = 0 To listaLini.Count - 1
            g.DrawLine(p, listaLini(n).Item1.Location.X + 4, listaLini(n).Item1.Location.Y + 4, listaLini(n).Item2.Location.X + 4, listaLini(n).Item2.Location.Y + 4)
        Next

        Dim zasieg As New SolidBrush(col)
        'rysowanie kółek 
        If CheckBox3.Checked Then
            For n = 0 To listaLini.Count - 1
                g.FillEllipse(zasieg, New Rectangle(listaLini(n).Item1.Location.X, listaLini(n).Item1.Location.Y, 10, 10))
            Next
        End If

        If CheckBox1.Checked Then
            For x = 1 To szerokosc
                For y = 0 To wysokosc + 1
                    If x = 1 Or x = szerokosc Or y = 0 Or y = wysokosc + 1 Then
                        If y = Math.Ceiling(wysokosc / 2) Then
                            g.FillEllipse(pola, New Rectangle((x * 49) - 5, (y * 49) - 5, 10, 10))
                        Else
                            g.FillEllipse(aut, New Rectangle((x * 49) - 5, (y * 49) - 5, 10, 10))
                        End If
                    Else
                        g.FillEllipse(pola, New Rectangle((x * 49) - 5, (y * 49) - 5, 10, 10))
                    End If
                Next
            Next
        End If
        Dim srodek As Integer = Math.Floor(wysokosc / 2)
        g.FillEllipse(bramka, New Rectangle(0, ((srodek + 1) * 49) - 5, 10, 10))
        g.FillEllipse(bramka, New Rectangle(((szerokosc + 1) * 49) - 10, ((srodek + 1) * 49) - 5, 10, 10))

        Panel_glowny.Image = bit

        If naStarcie = -1 Then
            Dim pis As New SolidBrush(Color.White)
            g.FillEllipse(pis, New Rectangle(myfocuspanel.Location.X, myfocuspanel.Location.Y, 10, 10))
            myfocuspanel.Enabled = False
        End If
    End Sub
    'do pomocy, potrzebne do odswierzania po zmianie widoczazenia lini itd
    Private kolejczyja As Boolean = True
    ''' <summary>
    ''' Stays 0 until Form1_Load finishes and is then -1. The redraw handlers check it because
    ''' myfocuspanel is not assigned until Form1_Load.
    ''' </summary>
    Private naStarcie As Double = 0
    ''' <summary>
    ''' Current end of the path and the start of the next segment.
    ''' </summary>
    Private myfocuspanel As Panel
    ''' <summary>
    ''' Redraws the board with the changed dot setting and marks the current point white and
    ''' disabled, but only after loading.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If naStarcie = -1 Then
            RysujBoisko()
            Dim pis As New SolidBrush(Color.White)
            g.FillEllipse(pis, New Rectangle(myfocuspanel.Location.X, myfocuspanel.Location.Y, 10, 10))
            myfocuspanel.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Every segment drawn so far, as (from, to) panels. rysujlinie reads it to decide turns and
    ''' block used directions, and RysujBoisko repaints from it.
    ''' </summary>
    Private listaLini As New List(Of Tuple(Of Panel, Panel)) 'przechowywanie do rysowania lini
    ''' <summary>
    ''' Set when a goal is reached; it stops computer moves and flips the line colour choice.
    ''' </summary>
    Private KONIECGRY As Boolean = False
    ''' <summary>
    ''' Redraws the board with the changed decoration setting, only after loading.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If naStarcie = -1 Then
            RysujBoisko()
            Dim pis As New SolidBrush(Color.White)
            g.FillEllipse(pis, New Rectangle(myfocuspanel.Location.X, myfocuspanel.Location.Y, 10, 10))
            myfocuspanel.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the link in the default browser through Process.Start.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://gry-planszowe.example/")
    End Sub

    ''' <summary>
    ''' Redraws the board with the changed segment-marker setting, only after loading.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If naStarcie = -1 Then
            RysujBoisko()
            Dim pis As New SolidBrush(Color.White)
            g.FillEllipse(pis, New Rectangle(myfocuspanel.Location.X, myfocuspanel.Location.Y, 10, 10))
            myfocuspanel.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Closing this form shows menuform again.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        menuform.Show()
    End Sub
End Class
