''' <summary>
''' Opcje widoku i link do strony autora w obu oknach gry: Form2 i GraSieciowa.
''' </summary>
Public Class OknaTesty
    Implements IDisposable
    Private ja As DrugiKomputer

    ''' <summary>Okno gry po pierwszym ruchu: w Form2 ruch gracza i odpowiedź komputera, w grze sieciowej ruch gospodarza.</summary>
    Private Function OknoPoRuchu(sieciowe As Boolean) As Form
        If sieciowe Then
            Dim port = NowyPort()
            ja = New DrugiKomputer(port)
            Dim gra = NowaGra(True, port)
            Zdarzenie(Punkt(gra, "panL_74"), "OnClick", EventArgs.Empty)
            Return gra
        End If
        Dim f As New Form2
        f.Show()
        Using New Dialogi
            f.Button1.PerformClick()
        End Using
        Zdarzenie(Punkt(f, "panL_7^4^"), "OnClick", EventArgs.Empty)
        Return f
    End Function

    ''' <summary>
    ''' Każde pole przerysowuje boisko z tym, co nazywa, albo bez tego: kropka punktu (4, 1), okrąg na
    ''' środku boiska, punkt na początku pierwszej linii.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Opcje_widoku_przerysowuja_boisko(sieciowe As Boolean)
        Dim okno = OknoPoRuchu(sieciowe)
        Dim boisko = CType(okno.Controls.Find("Panel_glowny", True).Single(), PictureBox)
        For Each opcja In {("CheckBox1", 196, 49), ("CheckBox2", 254, 196), ("CheckBox3", 291, 199)}
            Dim pole = CType(okno.Controls.Find(opcja.Item1, True).Single(), CheckBox)
            pole.Checked = True
            Dim z = CType(boisko.Image, Bitmap).GetPixel(opcja.Item2, opcja.Item3)
            pole.Checked = False
            Dim bez = CType(boisko.Image, Bitmap).GetPixel(opcja.Item2, opcja.Item3)
            Assert.True(z <> bez, opcja.Item1)
        Next
    End Sub

    ''' <summary>Link pod boiskiem przekazuje adres strony przeglądarce systemu (tu xdg-open testu).</summary>
    <Theory>
    <InlineData(False, "http://gry-planszowe.example/")>
    <InlineData(True, "http://strona-autora.example/")>
    Public Sub Link_otwiera_strone_autora(sieciowe As Boolean, adres As String)
        Dim katalog = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        Dim plik = IO.Path.Combine(katalog, "adres")
        IO.File.WriteAllText(IO.Path.Combine(katalog, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & plik & """" & vbLf)
        Diagnostics.Process.Start("chmod", "+x """ & IO.Path.Combine(katalog, "xdg-open") & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", katalog & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim link = CType(OknoPoRuchu(sieciowe).Controls.Find("LinkLabel1", True).Single(), LinkLabel)
        Zdarzenie(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
        Assert.True(Czekaj(Function() IO.File.Exists(plik) AndAlso IO.File.ReadAllText(plik).Trim() = adres))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ZamknijOkna()
        ja?.Dispose()
    End Sub
End Class
