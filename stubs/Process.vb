''' <summary>
''' Zastępnik (stubs/) dla System.Diagnostics.Process.Start(adres) pod Mono: Mono 6.8 tutaj nie otwiera
''' adresu przez powłokę ("Cannot find the specified file") i nie woła przeglądarki, więc adres
''' idzie do xdg-open, który otwiera przeglądarkę systemu.
''' </summary>
Public Class Process
    Public Shared Function Start(ByVal adres As String) As System.Diagnostics.Process
        Return System.Diagnostics.Process.Start("xdg-open", adres)
    End Function
End Class
