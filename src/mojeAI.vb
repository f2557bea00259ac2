''' <summary>
''' Przeciwnik komputerowy w Form2. Form2 odblokowuje wcześniej dokładnie te punkty, na które wolno
''' się ruszyć (odblokujPanele, potem rysujlinie), więc komputer wybiera tylko spośród odblokowanych.
''' </summary>
Public Class mojeAI
    Public listaLokalizacji As List(Of List(Of Panel))
    Public listaLokalizacjiaSpecjalna As List(Of Panel)
    Public listakliknietych As List(Of List(Of Panel))
    Public listaLokalizacjiaGol As List(Of Panel)
    Public miejscaSpecjalnePrzyPramce_lewa As List(Of Panel)
    Public miejscaSpecjalnePrzyPramce_prawa As List(Of Panel)
    ''' <summary>
    ''' bramki_1 to lewa bramka, w której komputer zdobywa gola; bramki_2 nie jest nigdy wybierana.
    ''' </summary>
    Public bramki_1, bramki_2 As Panel

    ''' <summary>
    ''' Zwraca punkt, na który rusza się komputer: lewą bramkę, gdy jest odblokowana, inaczej
    ''' odblokowany i widoczny punkt z kwadratu 3 na 3 wokół obecnego, najbliższy lewej bramki.
    ''' Gdy nie ma ruchu, zwraca obecny punkt.
    ''' </summary>
    Public Function WybierzPanel(ByVal obecny As Panel) As Panel
        If bramki_1.Enabled Then
            Return bramki_1
        End If

        Dim xx As Integer = 0
        Dim yy As Integer = 0
        For x = 0 To listaLokalizacji.Count - 1
            For y = 0 To listaLokalizacji(x).Count - 1
                If listaLokalizacji(x)(y).Name = obecny.Name Then
                    xx = x
                    yy = y
                End If
            Next
        Next

        Dim wybrany As Panel = obecny
        Dim najblizej As Double = Double.MaxValue
        For x = Math.Max(xx - 1, 0) To Math.Min(xx + 1, listaLokalizacji.Count - 1)
            For y = Math.Max(yy - 1, 0) To Math.Min(yy + 1, listaLokalizacji(x).Count - 1)
                Dim pane As Panel = listaLokalizacji(x)(y)
                If pane.Enabled And pane.Visible And pane.Name <> obecny.Name Then
                    'odległość do lewej bramki
                    Dim odleglosc As Double = Math.Sqrt((pane.Location.X - bramki_1.Location.X) ^ 2 + (pane.Location.Y - bramki_1.Location.Y) ^ 2)
                    If odleglosc < najblizej Then
                        najblizej = odleglosc
                        wybrany = pane
                    End If
                End If
            Next
        Next
        Return wybrany
    End Function
End Class
