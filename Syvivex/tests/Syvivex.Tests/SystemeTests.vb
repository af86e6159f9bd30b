Imports System.Net
Imports Syvivex.Fonctions

''' <summary>
''' Processus, adresses IP et GUID de la machine par Fonctions.Systeme, sur cette machine.
''' </summary>
Public Class SystemeTests

    <Fact>
    Public Sub Process_FiltreSurUnePartieDuNomSansCasse()
        Dim Nom As String = Process.GetCurrentProcess().ProcessName
        Dim Filtre As String = Nom.Substring(1, 4).ToUpperInvariant()
        Dim Trouves As String() = Systeme.ObtenirProcess(Filtre)
        Assert.Contains(Nom, Trouves)
        Assert.All(Trouves, Sub(Trouve) Assert.Contains(Filtre, Trouve.ToUpperInvariant()))
        Assert.Empty(Systeme.ObtenirProcess(Guid.NewGuid().ToString()))
        Assert.Equal(Environment.Is64BitProcess, Systeme.EstProcess64bits())
    End Sub

    <Fact>
    Public Sub AdressesIP_IPv4DesCartesEthernetEtWiFiActives()
        Dim Toutes As IPAddress() = Systeme.ObtenirAdressesIP(Systeme.EnumTypeCarteReseau.Toutes, False)
        ' Ni boucle locale (127.0.0.1), ni IPv6, ni adresse automatique 169.254.x.x.
        Assert.All(Toutes, Sub(Adresse)
                               Assert.Equal(Sockets.AddressFamily.InterNetwork, Adresse.AddressFamily)
                               Assert.False(IPAddress.IsLoopback(Adresse))
                               Assert.False(Adresse.ToString().StartsWith("169.254"))
                           End Sub)
        ' Toutes = Ethernet + WiFi ; la première par carte en est une partie.
        Dim Ethernet As IPAddress() = Systeme.ObtenirAdressesIP(Systeme.EnumTypeCarteReseau.Ethernet, False)
        Dim WiFi As IPAddress() = Systeme.ObtenirAdressesIP(Systeme.EnumTypeCarteReseau.WiFi, False)
        Assert.Equal(Toutes.Select(Function(A) A.ToString()).OrderBy(Function(A) A), Ethernet.Concat(WiFi).Select(Function(A) A.ToString()).OrderBy(Function(A) A))
        Assert.Subset(New HashSet(Of IPAddress)(Toutes), New HashSet(Of IPAddress)(Systeme.ObtenirAdressesIP(Systeme.EnumTypeCarteReseau.Toutes, True)))
    End Sub

    <Fact>
    Public Sub GetMachineGuid_SansCleDansLeRegistreDonneVide()
        ' Le registre de Mono (/etc/mono/registry) n'a pas SOFTWARE\Microsoft\Cryptography : les
        ' vues 64 et 32 bits sont essayées, sans exception, puis "".
        Assert.Equal("", Systeme.GetMachineGuid())
    End Sub

End Class
