Imports Syvivex.Controles

''' <summary>
''' Tests of BoutonPoussoirRS232 against a simulated push button, with the control opening one path
''' of a pseudo-terminal pair and the simulator the other.
''' </summary>
Public Class BoutonPoussoirTests

    <Fact>
    Public Sub OuvrirConnexion_AppuiPuisRelacheDuBoutonSimule()
        Dim Socat As Process = Outils.DemarrerPairePty("/tmp/ttyBoutonTest", "/tmp/ttyBoutonTestSimule")
        Dim Simule As Process = Nothing
        Dim Bouton As New BoutonPoussoirRS232
        ' Every event is queued in arrival order, so the final assertion checks the exact sequence
        ' of connection, press and release events, not just that each occurred.
        Dim Evenements As New Collections.Concurrent.ConcurrentQueue(Of String)
        AddHandler Bouton.ConnexionChange, Sub(s, e) Evenements.Enqueue("Connexion " & Bouton.EstConnecte)
        AddHandler Bouton.BoutonAppuye, Sub(s, e) Evenements.Enqueue("Appuye")
        AddHandler Bouton.BoutonRelache, Sub(s, e) Evenements.Enqueue("Relache")
        Try
            Simule = Outils.DemarrerSimule("boutonpoussoir", "BoutonPoussoirSimule", "/tmp/ttyBoutonTestSimule")
            Bouton.OuvrirConnexion("/tmp/ttyBoutonTest", BoutonPoussoirRS232.EnumMode.Test)
            Assert.True(Bouton.EstConnecte)

            Simule.StandardInput.WriteLine("appuyer")
            Assert.True(Outils.Attendre(Function() Evenements.Contains("Appuye")))
            Simule.StandardInput.WriteLine("relacher")
            Assert.True(Outils.Attendre(Function() Evenements.Contains("Relache")))
            ' Quelques tests de plus ne doivent rien signaler d'autre.
            Threading.Thread.Sleep(500)

            ' The half-second pause before closing gives any extra event time to arrive, so that
            ' event would break the exact-sequence check that follows.
            Bouton.FermerConnexion()
            Assert.False(Bouton.EstConnecte)
            Assert.Equal({"Connexion True", "Appuye", "Relache", "Connexion False"}, Evenements.ToArray())
        Finally
            ' On success this is the second FermerConnexion call, so the test relies on closing an
            ' already closed connection raising nothing; Simule may still be Nothing here if its
            ' start failed.
            Bouton.FermerConnexion()
            Outils.Arreter(Simule)
            Outils.Arreter(Socat)
        End Try
    End Sub

    <Fact>
    Public Sub OuvrirConnexion_PortAbsentSignaleEtLeve()
        Dim Bouton As New BoutonPoussoirRS232
        Dim Changements As Integer = 0
        AddHandler Bouton.ConnexionChange, Sub(s, e) Changements += 1

        ' A missing port makes OuvrirConnexion throw, yet ConnexionChange must still fire exactly
        ' once and EstConnecte must stay False.
        Assert.ThrowsAny(Of Exception)(Sub() Bouton.OuvrirConnexion("/tmp/ttyBoutonAbsent", BoutonPoussoirRS232.EnumMode.Test))
        Assert.False(Bouton.EstConnecte)
        Assert.Equal(1, Changements)
    End Sub

End Class
