Imports System.Collections.Concurrent
Imports System.Net

''' <summary>
''' Camera contre la caméra simulée (stubs/camera, à construire avant), employée comme FormMain
''' l'emploie. Les images simulées de 320x240 ont une barre mobile dans la moitié haute et une
''' moitié basse immobile.
''' </summary>
Public Class CameraTests

    ''' <summary>
    ''' Both values go to the simulated camera on its command line; a Camera built with MOT_PASSE is
    ''' accepted, one built with "faux" is refused.
    ''' </summary>
    Private Const UTILISATEUR As String = "root"
    Private Const MOT_PASSE As String = "secret"

    ''' <summary>Démarre la caméra simulée, attend qu'elle écoute et renvoie son adresse.</summary>
    Private Shared Function DemarrerCamera(ByRef Simule As Process) As String
        Dim Port As Integer = PortLibre()
        ' The simulator gets one space-separated argument string: the free port, the user and the
        ' password.
        Simule = DemarrerSimule("camera", "CameraSimulee", Port & " " & UTILISATEUR & " " & MOT_PASSE)
        ' Reading the simulator's first output line blocks until it prints, which is taken as the
        ' sign that it listens, so no request is sent before the port is open.
        Simule.StandardOutput.ReadLine()
        Return "127.0.0.1:" & Port
    End Function

    ''' <summary>Envoie une commande et renvoie sa réponse (DonneesRecues).</summary>
    Private Shared Function Repondre(Camera As Camera, Commande As Camera.EnumCommande, Envoyer As Action) As Camera.EventArgsDonneesRecues
        Dim Reponse As Camera.EventArgsDonneesRecues = Nothing
        ' Only the reply to the requested command is kept, so replies to other commands are
        ' ignored; Reponse stays Nothing until then, and that is the condition the wait polls.
        Dim Gestionnaire As Camera.DonneesRecuesEventHandler = Sub(Sender, e) If e.Commande = Commande Then Reponse = e
        AddHandler Camera.DonneesRecues, Gestionnaire
        Envoyer()
        Assert.True(Attendre(Function() Reponse IsNot Nothing, 15000))
        ' The handler is removed once the reply is in, so a later Repondre on the same camera
        ' cannot overwrite this result.
        RemoveHandler Camera.DonneesRecues, Gestionnaire
        Return Reponse
    End Function

    ''' <summary>Texte d'une réponse, décodé comme FormMain le fait (sans le dernier octet).</summary>
    Private Shared Function Texte(Camera As Camera, Reponse As Camera.EventArgsDonneesRecues) As String
        ' The last byte is dropped before decoding, so Octets must hold at least one byte.
        Return Camera.Encodage.GetString(Reponse.Octets, 0, Reponse.Octets.Length - 1)
    End Function

    <Fact>
    Public Sub ImagesHorodateesParLaCameraEtDebitsMesures()
        Dim Simule As Process = Nothing
        Try
            Dim Camera As New Camera(DemarrerCamera(Simule), UTILISATEUR, MOT_PASSE)
            Dim Etats As New List(Of Camera.EnumConnexion)
            Dim Images As New ConcurrentQueue(Of Camera.ImageRecue)
            AddHandler Camera.ConnexionChange, Sub(Sender, e) Etats.Add(Camera.Connexion)
            AddHandler Camera.ImagesRecues, Sub(Sender, e) Images.Enqueue(e.ImagesRecues.Single())

            ' L'horloge de la caméra, mise un an en avance, se distingue de l'heure de réception.
            Dim HorlogeCamera As DateTime = DateTime.UtcNow.AddYears(1)
            ' The date write must be answered with 200 OK before the stream is opened, so the
            ' camera's clock is a year ahead for the images below.
            Assert.Equal(HttpStatusCode.OK, Repondre(Camera, Camera.EnumCommande.EcrireDateHeure, Sub() Camera.EcrireDateHeure(HorlogeCamera)).CodeHttp)

            Camera.OuvrirConnexion(10, 30, "320x240")
            Assert.True(Attendre(Function() Images.Count >= 25, 15000))

            ' Opening must raise ConnexionChange exactly twice: ConnexionEnCours, then Connecte.
            Assert.Equal("ConnexionEnCours Connecte", String.Join(" ", Etats))
            ' The first image's UTC time must lie between 1 s before and 10 s after the year-ahead
            ' clock; reception time, a year earlier, would fail this, so the stamp comes from the
            ' camera.
            Assert.InRange((Images.First().DateHeure.ToUniversalTime() - HorlogeCamera).TotalSeconds, -1, 10)
            Assert.True(Images.ElementAt(1).DateHeure > Images.First().DateHeure)
            Assert.Equal(New Size(320, 240), Camera.ResolutionImage)
            Assert.InRange(Camera.ImagesParSeconde, 3, 20)
            ' The byte rate is bounded by the image rate bounds: at least 3 times the smallest
            ' image received, at most 20 times the largest.
            Assert.InRange(Camera.OctetsParSeconde, 3 * Images.Min(Function(i) i.Octets.Length), 20 * Images.Max(Function(i) i.Octets.Length))

            Camera.FermerConnexion()
            Assert.Equal(Camera.EnumConnexion.Deconnecte, Etats.Last())
        Finally
            Arreter(Simule)
        End Try
    End Sub

    <Fact>
    Public Sub MotPasseFauxEtAdresseMorteDeconnectent()
        Dim Simule As Process = Nothing
        Try
            ' Two targets: the running simulator, which refuses the wrong password, and a fresh
            ' free port where nothing listens.
            Dim Adresses As String() = {DemarrerCamera(Simule), "127.0.0.1:" & PortLibre()}
            For Each Adresse As String In Adresses
                Dim Camera As New Camera(Adresse, UTILISATEUR, "faux")
                Dim Etats As New List(Of Camera.EnumConnexion)
                Dim Recues As New List(Of Camera.EventArgsDonneesRecues)
                AddHandler Camera.ConnexionChange, Sub(Sender, e) Etats.Add(Camera.Connexion)
                AddHandler Camera.DonneesRecues, Sub(Sender, e) Recues.Add(e)

                Camera.OuvrirConnexion(10, 30, "")
                ' Refused or unreachable, each attempt must end with exactly two states,
                ' ConnexionEnCours then Deconnecte.
                Assert.True(Attendre(Function() Etats.Count = 2, 15000))
                Assert.Equal("ConnexionEnCours Deconnecte", String.Join(" ", Etats))
                ' Reference comparison with the first address tells the simulator run from the
                ' dead-address run.
                If Adresse Is Adresses(0) Then
                    ' Mot de passe faux : le refus sort par DonneesRecues, avant Deconnecte.
                    Assert.Equal(Camera.EnumCommande.LireVideoMjpg, Recues.Single().Commande)
                    ' The refusal is the only DonneesRecues event, tied to the video request, with
                    ' HTTP 401.
                    Assert.Equal(HttpStatusCode.Unauthorized, Recues.Single().CodeHttp)
                Else
                    ' Rien n'écoute à l'adresse : aucune réponse.
                    Assert.Empty(Recues)
                End If
            Next
        Finally
            Arreter(Simule)
        End Try
    End Sub

    <Fact>
    Public Sub CommandesRepondues()
        Dim Simule As Process = Nothing
        Try
            Dim Camera As New Camera(DemarrerCamera(Simule), UTILISATEUR, MOT_PASSE)

            ' A zoom command gets 204 No Content, a reply with no body.
            Assert.Equal(HttpStatusCode.NoContent, Repondre(Camera, Camera.EnumCommande.Zoom, Sub() Camera.EnvoyerCommande(Camera.EnumCommande.Zoom, 5000)).CodeHttp)

            ' La réponse "nom=valeur" que FormMain et FormCamera découpent.
            Dim Reponse As Camera.EventArgsDonneesRecues = Repondre(Camera, Camera.EnumCommande.LireAdresseMac, Sub() Camera.LireAdresseMac())
            Assert.Equal(HttpStatusCode.OK, Reponse.CodeHttp)
            ' The reply splits on "=" into the parameter name and its value; the value must be six
            ' upper-case hex pairs joined by colons.
            Dim Champs As String() = Texte(Camera, Reponse).Split("="c)
            Assert.Equal("root.Network.eth0.MACAddress", Champs(0))
            Assert.Matches("^([0-9A-F]{2}:){5}[0-9A-F]{2}$", Champs(1))
        Finally
            Arreter(Simule)
        End Try
    End Sub

    <Fact>
    Public Sub MouvementsDetectesDansLaZoneMobileSeulement()
        Dim Simule As Process = Nothing
        Try
            Dim Camera As New Camera(DemarrerCamera(Simule), UTILISATEUR, MOT_PASSE)
            Dim Images As New ConcurrentQueue(Of DateTime)
            Dim Detections As New ConcurrentQueue(Of DateTime)
            AddHandler Camera.ImagesRecues, Sub(Sender, e) Images.Enqueue(e.ImagesRecues.Single().DateHeure)
            AddHandler Camera.DetectionMouvements, Sub(Sender, e) Detections.Enqueue(e.DateHeure)
            ' Detection settings are all set before the stream opens, so the first images are
            ' already checked.
            Camera.ActiverDetectionMouvements = True
            Camera.NiveauDetectionMouvements = 0.2F
            Camera.DifferencePixelDetectionMouvements = 15
            ' La barre blanche change le quart des pixels de la moitié haute à chaque image.
            Camera.RectangleDetectionMouvements = New Rectangle(0, 0, 320, 120)

            Camera.OuvrirConnexion(20, 30, "320x240")
            Assert.True(Attendre(Function() Detections.Count >= 3, 15000))
            ' Each detection time must equal the time of a received image, so detections carry the
            ' time of the image they came from.
            Assert.Subset(New HashSet(Of DateTime)(Images), New HashSet(Of DateTime)(Detections))

            ' Zone immobile : après deux images (l'ancienne zone peut encore servir à une image en
            ' cours), plus aucune détection.
            Camera.RectangleDetectionMouvements = New Rectangle(0, 160, 320, 80)
            ' Compte marks the image count when the zone moves; the first two images after it are
            ' not counted, since one in progress may still use the old zone.
            Dim Compte As Integer = Images.Count
            Assert.True(Attendre(Function() Images.Count >= Compte + 2, 15000))
            Dim DetectionsAvant As Integer = Detections.Count
            ' Twenty more images then pass, and the detection count must not grow over them.
            Assert.True(Attendre(Function() Images.Count >= Compte + 22, 15000))
            Assert.Equal(DetectionsAvant, Detections.Count)

            Camera.FermerConnexion()
        Finally
            Arreter(Simule)
        End Try
    End Sub

End Class
