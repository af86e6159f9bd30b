#Region " Imports "

Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

#End Region

''' <summary>
''' Client d'une caméra IP qui parle l'API HTTP de type VAPIX. Le flux Motion-JPEG
''' (axis-cgi/mjpg/video.cgi) est lu sur un thread de travail et découpé en images JPEG ; les
''' commandes (param.cgi, time.cgi, com/ptz.cgi, opticssetup.cgi) passent par Fonctions.HTTP en mode
''' asynchrone. Tous les événements sont levés sur des threads de travail : les gestionnaires
''' Windows Forms doivent revenir sur le thread de l'interface.
''' </summary>
Public Class Camera

#Region " Variables "

    Private _AdresseIp As String = ""
    Private _Utilisateur As String = ""
    Private _MotPasse As String = ""
    Private _Connexion As EnumConnexion = EnumConnexion.Deconnecte
    Private ReadOnly _VerrouConnexion As New Object
    Private _Requete As HttpWebRequest = Nothing
    ''' <summary>
    ''' Mis à True par FermerConnexion : le thread de lecture ne lève plus rien ensuite.
    ''' </summary>
    Private _Arreter As Boolean = False
    Private _ResolutionImage As Size = Size.Empty
    ''' <summary>
    ''' Heure de réception (UTC) et taille des images de la dernière seconde, pour les débits.
    ''' </summary>
    Private ReadOnly _Receptions As New Queue(Of KeyValuePair(Of DateTime, Integer))
    Private _RectangleDetectionMouvements As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Niveaux de gris de l'image précédente, pris dans la zone _ZonePrecedente.
    ''' </summary>
    Private _GrisPrecedent As Byte() = Nothing
    Private _ZonePrecedente As Rectangle = Rectangle.Empty

    ''' <summary>
    ''' Compare chaque image reçue à la précédente dans RectangleDetectionMouvements.
    ''' </summary>
    Public ActiverDetectionMouvements As Boolean = False
    ''' <summary>
    ''' Fraction des pixels de la zone (0 à 1) qui doivent changer pour lever DetectionMouvements.
    ''' </summary>
    Public NiveauDetectionMouvements As Single = 0.2F
    ''' <summary>
    ''' Écart de niveau de gris (0 à 255) à partir duquel un pixel compte comme changé.
    ''' </summary>
    Public DifferencePixelDetectionMouvements As Integer = 15

#End Region

#Region " Evènements "

    ''' <summary>
    ''' Se produit à chaque changement de Connexion.
    ''' </summary>
    Public Event ConnexionChange(ByVal Sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Se produit à chaque image reçue du flux vidéo.
    ''' </summary>
    Public Event ImagesRecues(ByVal Sender As Object, ByVal e As EventArgsCameraImage)

    ''' <summary>
    ''' Se produit à la réponse d'une commande, et quand la caméra refuse le flux vidéo
    ''' (LireVideoMjpg avec le code HTTP reçu).
    ''' </summary>
    Public Event DonneesRecues(ByVal Sender As Object, ByVal e As EventArgsDonneesRecues)

    ''' <summary>
    ''' Se produit quand une image a assez changé par rapport à la précédente dans la zone.
    ''' </summary>
    Public Event DetectionMouvements(ByVal Sender As Object, ByVal e As EventArgsDetectionMouvement)

#End Region

#Region " Constantes "

    ''' <summary>
    ''' Délai maximal (ms) pour établir le flux et entre deux lectures.
    ''' </summary>
    Private Const TEMPS_ATTENTE_MAX As Integer = 10000

    ''' <summary>
    ''' Le segment commentaire JPEG (marqueur FFFE) de chaque image porte l'horloge de la caméra au
    ''' moment de la prise de vue, en temps universel, texte ASCII de la forme
    ''' "2024-03-01T14:05:09.250Z".
    ''' </summary>
    Private Const FORMAT_HORODATAGE As String = "yyyy-MM-dd\THH:mm:ss.fff\Z"

    ''' <summary>
    ''' Début de la requête de chaque commande de contrôle, avant sa valeur.
    ''' </summary>
    Private Shared ReadOnly REQUETES_COMMANDES As New Dictionary(Of EnumCommande, String) From {
        {EnumCommande.Panoramique, "com/ptz.cgi?rpan="},
        {EnumCommande.Inclinaison, "com/ptz.cgi?rtilt="},
        {EnumCommande.Zoom, "com/ptz.cgi?zoom="},
        {EnumCommande.Luminosite, "com/ptz.cgi?brightness="},
        {EnumCommande.MiseAuPoint, "com/ptz.cgi?focus="},
        {EnumCommande.Optique, "com/ptz.cgi?iris="},
        {EnumCommande.MiseAuPointAutomatique, "com/ptz.cgi?autofocus="},
        {EnumCommande.OptiqueAutomatique, "com/ptz.cgi?autoiris="},
        {EnumCommande.MiseAuPointAutomatiqueOpticsSetup, "opticssetup.cgi?autofocus="},
        {EnumCommande.MiseAuPointOpticsSetup, "opticssetup.cgi?rfocus="},
        {EnumCommande.ZoomOpticsSetup, "opticssetup.cgi?rzoom="}}

#End Region

#Region " Propriétés "

    ''' <summary>
    ''' Obtient l'état de la connexion au flux vidéo.
    ''' </summary>
    Public ReadOnly Property Connexion() As EnumConnexion
        Get
            Return _Connexion
        End Get
    End Property

    ''' <summary>
    ''' Encodage du texte des réponses (Octets de EventArgsDonneesRecues).
    ''' </summary>
    Public ReadOnly Property Encodage() As Encoding
        Get
            Return Encoding.UTF8
        End Get
    End Property

    ''' <summary>
    ''' Nombre d'images reçues pendant la dernière seconde.
    ''' </summary>
    Public ReadOnly Property ImagesParSeconde() As Integer
        Get
            SyncLock _Receptions
                OublierReceptions()
                Return _Receptions.Count
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Nombre d'octets d'images reçus pendant la dernière seconde.
    ''' </summary>
    Public ReadOnly Property OctetsParSeconde() As Long
        Get
            SyncLock _Receptions
                OublierReceptions()
                Return _Receptions.Sum(Function(Reception) CLng(Reception.Value))
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Taille des images reçues, Size.Empty tant qu'aucune image n'est arrivée.
    ''' </summary>
    Public ReadOnly Property ResolutionImage() As Size
        Get
            Return _ResolutionImage
        End Get
    End Property

    ''' <summary>
    ''' Zone de détection de mouvements, en pixels de l'image. Sans zone définie (Rectangle.Empty),
    ''' c'est l'image entière dès que sa taille est connue.
    ''' </summary>
    Public Property RectangleDetectionMouvements() As Rectangle
        Get
            If _RectangleDetectionMouvements.IsEmpty Then
                Return New Rectangle(Point.Empty, _ResolutionImage)
            End If
            Return _RectangleDetectionMouvements
        End Get
        Set(ByVal Valeur As Rectangle)
            _RectangleDetectionMouvements = Valeur
        End Set
    End Property

    ''' <summary>
    ''' Valeur de l'entête Authorization (HTTP Basic) des requêtes.
    ''' </summary>
    Private ReadOnly Property Autorisation() As String
        Get
            Return "Basic " & Convert.ToBase64String(Encodage.GetBytes(_Utilisateur & ":" & _MotPasse))
        End Get
    End Property

#End Region

#Region " Constructeurs "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initialise une caméra joignable à l'adresse donnée.
    ''' </summary>
    ''' <param name="AdresseIp">Adresse de la caméra, avec son port éventuel ("192.168.0.90" ou "127.0.0.1:8080").</param>
    ''' <param name="Utilisateur">Utilisateur de la caméra.</param>
    ''' <param name="MotPasse">Mot de passe de l'utilisateur.</param>
    Public Sub New(ByVal AdresseIp As String, ByVal Utilisateur As String, ByVal MotPasse As String)
        Me.New()

        _AdresseIp = AdresseIp
        _Utilisateur = Utilisateur
        _MotPasse = MotPasse
    End Sub

#End Region

#Region " Fonctions "

    ''' <summary>
    ''' Demande le flux Motion-JPEG de la caméra et le lit sur un thread de travail.
    ''' </summary>
    ''' <param name="ImagesSeconde">Nombre d'images par seconde demandé.</param>
    ''' <param name="Compression">Compression JPEG, de 0 (meilleure image) à 100.</param>
    ''' <param name="Resolution">Résolution "largeurxhauteur", "" pour celle de la caméra.</param>
    Public Sub OuvrirConnexion(ByVal ImagesSeconde As Integer, ByVal Compression As Integer, ByVal Resolution As String)
        Dim Url As String = "http://" & _AdresseIp & "/axis-cgi/mjpg/video.cgi?fps=" & ImagesSeconde.ToString() & "&compression=" & Compression.ToString()
        If Resolution <> "" Then Url &= "&resolution=" & Resolution

        _Requete = CType(WebRequest.Create(Url), HttpWebRequest)
        _Requete.Headers.Add("Authorization: " & Autorisation)
        _Requete.Timeout = TEMPS_ATTENTE_MAX
        _Requete.ReadWriteTimeout = TEMPS_ATTENTE_MAX
        _Arreter = False

        ChangerConnexion(EnumConnexion.ConnexionEnCours)

        Dim Lecture As New Thread(AddressOf LireVideo)
        ' Le thread ne doit pas retenir le processus à la fermeture du logiciel.
        Lecture.IsBackground = True
        Lecture.Start(_Requete)
    End Sub

    ''' <summary>
    ''' Arrête le flux vidéo.
    ''' </summary>
    Public Sub FermerConnexion()
        _Arreter = True
        ' Abort débloque la lecture en cours sur le thread de travail, qui se termine.
        If _Requete IsNot Nothing Then _Requete.Abort()
        ChangerConnexion(EnumConnexion.Deconnecte)
    End Sub

    ''' <summary>
    ''' Demande l'adresse MAC ; la réponse (LireAdresseMac) est de la forme "nom=valeur".
    ''' </summary>
    Public Sub LireAdresseMac()
        Envoyer(EnumCommande.LireAdresseMac, "param.cgi?action=list&group=Network.eth0.MACAddress", Nothing)
    End Sub

    ''' <summary>
    ''' Règle l'horloge de la caméra ; la réponse JSON (EcrireDateHeure) porte un objet "error" en
    ''' cas de refus.
    ''' </summary>
    ''' <param name="DateHeure">Date/heure en temps universel.</param>
    Public Sub EcrireDateHeure(ByVal DateHeure As DateTime)
        Envoyer(EnumCommande.EcrireDateHeure, "time.cgi", "{""apiVersion"": ""1.0"", ""method"": ""setDateTime"", ""params"": {""dateTime"": """ &
                DateHeure.ToString("yyyy-MM-dd\THH:mm:ss\Z", CultureInfo.InvariantCulture) & """}}")
    End Sub

    ''' <summary>
    ''' Envoie une commande de contrôle ; la réponse arrive par DonneesRecues (200 ou 204 = effectuée).
    ''' </summary>
    ''' <param name="Commande">Commande, de Panoramique à ZoomOpticsSetup.</param>
    ''' <param name="Valeur">Panoramique, Inclinaison : déplacement en degrés ; Zoom, Luminosite,
    ''' MiseAuPoint, Optique : position de 1 à 9999 ; MiseAuPointAutomatique, OptiqueAutomatique :
    ''' 0 pour arrêter, sinon marche ; ZoomOpticsSetup, MiseAuPointOpticsSetup : déplacement de
    ''' l'objectif ; MiseAuPointAutomatiqueOpticsSetup : ignorée.</param>
    Public Sub EnvoyerCommande(ByVal Commande As EnumCommande, ByVal Valeur As Integer)
        Dim Parametre As String
        Select Case Commande
            Case EnumCommande.MiseAuPointAutomatique, EnumCommande.OptiqueAutomatique
                Parametre = If(Valeur <> 0, "on", "off")
            Case EnumCommande.MiseAuPointAutomatiqueOpticsSetup
                Parametre = "perform"
            Case Else
                Parametre = Valeur.ToString(CultureInfo.InvariantCulture)
        End Select
        Envoyer(Commande, REQUETES_COMMANDES(Commande) & Parametre, Nothing)
    End Sub

    ''' <summary>
    ''' Envoie une requête à axis-cgi/ et lève DonneesRecues à sa réponse. Les Octets de la réponse
    ''' sont suivis d'un octet nul, que le lecteur retire (code 0 si la caméra n'a pas répondu).
    ''' </summary>
    ''' <param name="Commande">Commande annoncée avec la réponse.</param>
    ''' <param name="Requete">Chemin et paramètres après axis-cgi/.</param>
    ''' <param name="Json">Corps JSON envoyé en POST, Nothing pour un GET.</param>
    Private Sub Envoyer(ByVal Commande As EnumCommande, ByVal Requete As String, ByVal Json As String)
        Dim Http As New Fonctions.HTTP(True)
        Dim Url As String = "http://" & _AdresseIp & "/axis-cgi/" & Requete

        Http.EnteteAutorisation = Autorisation
        AddHandler Http.TransfertTerminer,
            Sub(Sender As Object, e As Fonctions.HTTP.ResultatEventArgs)
                RaiseEvent DonneesRecues(Me, New EventArgsDonneesRecues(Commande, e.Code.GetValueOrDefault(), Encodage.GetBytes(e.Reponse & ControlChars.NullChar)))
            End Sub

        If Json Is Nothing Then
            Http.Requete("GET", Url)
        Else
            Http.EnteteContentType = "application/json"
            Http.Requete("POST", Url, Encodage.GetBytes(Json))
        End If
    End Sub

    ''' <summary>
    ''' Thread de lecture du flux : chaque partie multipart/x-mixed-replace est une image JPEG
    ''' annoncée par son entête Content-Length.
    ''' </summary>
    ''' <param name="Requete">HttpWebRequest du flux.</param>
    Private Sub LireVideo(ByVal Requete As Object)
        Try
            Using Reponse As WebResponse = CType(Requete, HttpWebRequest).GetResponse(),
                  Flux As New BufferedStream(Reponse.GetResponseStream())
                Dim Longueur As Integer = 0
                Dim Ligne As String = LireLigne(Flux)

                ' Les lignes de séparation et de Content-Type sont ignorées ; la ligne vide qui suit
                ' un Content-Length précède l'image.
                While Ligne IsNot Nothing AndAlso Not _Arreter
                    If Ligne.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then
                        Longueur = CInt(Ligne.Substring(15).Trim())
                    ElseIf Ligne = "" AndAlso Longueur > 0 Then
                        RecevoirImage(LireOctets(Flux, Longueur))
                        Longueur = 0
                    End If
                    Ligne = LireLigne(Flux)
                End While
            End Using
        Catch ex As WebException When ex.Response IsNot Nothing
            ' Requête refusée (401, 404...) : FormMain affiche le code reçu.
            Dim Reponse As HttpWebResponse = CType(ex.Response, HttpWebResponse)
            Using Lecteur As New StreamReader(Reponse.GetResponseStream(), Encodage)
                RaiseEvent DonneesRecues(Me, New EventArgsDonneesRecues(EnumCommande.LireVideoMjpg, Reponse.StatusCode, Encodage.GetBytes(Lecteur.ReadToEnd() & ControlChars.NullChar)))
            End Using
        Catch ex As Exception
            ' Caméra injoignable, flux coupé ou fermé par FermerConnexion.
        End Try

        ChangerConnexion(EnumConnexion.Deconnecte)
    End Sub

    ''' <summary>
    ''' Lit une ligne terminée par LF (CR retiré), Nothing en fin de flux.
    ''' </summary>
    Private Shared Function LireLigne(ByVal Flux As Stream) As String
        Dim Ligne As New StringBuilder()
        Dim Octet As Integer = Flux.ReadByte()
        If Octet = -1 Then Return Nothing

        While Octet <> -1 AndAlso Octet <> 10
            If Octet <> 13 Then Ligne.Append(ChrW(Octet))
            Octet = Flux.ReadByte()
        End While
        Return Ligne.ToString()
    End Function

    ''' <summary>
    ''' Lit exactement Longueur octets.
    ''' </summary>
    Private Shared Function LireOctets(ByVal Flux As Stream, ByVal Longueur As Integer) As Byte()
        Dim Octets(Longueur - 1) As Byte
        Dim Position As Integer = 0
        While Position < Longueur
            Dim Lecture As Integer = Flux.Read(Octets, Position, Longueur - Position)
            If Lecture = 0 Then Throw New EndOfStreamException()
            Position += Lecture
        End While
        Return Octets
    End Function

    ''' <summary>
    ''' Traite une image du flux : horodatage, débits, ImagesRecues, détection de mouvements, et
    ''' Connecte à la première image.
    ''' </summary>
    Private Sub RecevoirImage(ByVal Octets As Byte())
        Dim Image As New ImageRecue(LireEntetesJpeg(Octets), Octets)

        SyncLock _Receptions
            _Receptions.Enqueue(New KeyValuePair(Of DateTime, Integer)(DateTime.UtcNow, Octets.Length))
            OublierReceptions()
        End SyncLock

        RaiseEvent ImagesRecues(Me, New EventArgsCameraImage(New ImageRecue() {Image}))

        If ActiverDetectionMouvements Then
            DetecterMouvements(Image)
        Else
            ' Une détection réactivée ne compare pas avec une image ancienne.
            _GrisPrecedent = Nothing
        End If

        ' Après ImagesRecues : FormMain a déjà sa dernière image quand il passe en Connecte.
        If Not _Arreter Then ChangerConnexion(EnumConnexion.Connecte)
    End Sub

    ''' <summary>
    ''' Parcourt les segments JPEG jusqu'à l'entête de trame : mémorise la taille de l'image et
    ''' renvoie l'heure locale de l'horloge caméra lue dans le commentaire (voir FORMAT_HORODATAGE),
    ''' ou l'heure de réception si l'image n'en porte pas.
    ''' </summary>
    Private Function LireEntetesJpeg(ByVal Octets As Byte()) As DateTime
        Dim DateHeure As DateTime = DateTime.Now
        ' Après le marqueur de début d'image FFD8, chaque segment : FF, marqueur, longueur sur 2
        ' octets (longueur comprise).
        Dim Position As Integer = 2

        While Position + 9 < Octets.Length AndAlso Octets(Position) = &HFF
            Dim Marqueur As Byte = Octets(Position + 1)
            Dim Longueur As Integer = Octets(Position + 2) * 256 + Octets(Position + 3)

            Select Case Marqueur
                Case &HFE
                    DateTime.TryParseExact(Encoding.ASCII.GetString(Octets, Position + 4, Longueur - 2), FORMAT_HORODATAGE,
                                           CultureInfo.InvariantCulture, DateTimeStyles.AssumeUniversal, DateHeure)
                Case &HC0, &HC1, &HC2
                    ' Entête de trame : précision, hauteur, largeur.
                    _ResolutionImage = New Size(Octets(Position + 7) * 256 + Octets(Position + 8), Octets(Position + 5) * 256 + Octets(Position + 6))
                    Exit While
            End Select
            Position += 2 + Longueur
        End While

        ' TryParseExact laisse MinValue en cas d'échec.
        If DateHeure = DateTime.MinValue Then DateHeure = DateTime.Now
        Return DateHeure
    End Function

    ''' <summary>
    ''' Compare les niveaux de gris de l'image à ceux de la précédente dans la zone, et lève
    ''' DetectionMouvements si la fraction de pixels changés atteint NiveauDetectionMouvements.
    ''' </summary>
    Private Sub DetecterMouvements(ByVal Image As ImageRecue)
        Dim Zone As Rectangle = Rectangle.Intersect(RectangleDetectionMouvements, New Rectangle(Point.Empty, _ResolutionImage))
        If Zone.Width = 0 OrElse Zone.Height = 0 Then Return

        Dim Gris(Zone.Width * Zone.Height - 1) As Byte
        Dim Ligne(Zone.Width * 3 - 1) As Byte

        Using Flux As New MemoryStream(Image.Octets), Bitmap As New Bitmap(Flux)
            Dim Donnees As BitmapData = Bitmap.LockBits(Zone, ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
            For Y As Integer = 0 To Zone.Height - 1
                Marshal.Copy(IntPtr.Add(Donnees.Scan0, Y * Donnees.Stride), Ligne, 0, Ligne.Length)
                For X As Integer = 0 To Zone.Width - 1
                    ' Pixels dans l'ordre bleu, vert, rouge ; luminance de la norme BT.601.
                    Gris(Y * Zone.Width + X) = CByte((Ligne(3 * X + 2) * 299 + Ligne(3 * X + 1) * 587 + Ligne(3 * X) * 114) \ 1000)
                Next
            Next
            Bitmap.UnlockBits(Donnees)
        End Using

        ' Une zone changée repart de cette image.
        If _GrisPrecedent IsNot Nothing AndAlso Zone = _ZonePrecedente Then
            Dim PixelsChanges As Integer = 0
            For Index As Integer = 0 To Gris.Length - 1
                If Math.Abs(CInt(Gris(Index)) - _GrisPrecedent(Index)) >= DifferencePixelDetectionMouvements Then PixelsChanges += 1
            Next
            If PixelsChanges / Gris.Length >= NiveauDetectionMouvements Then
                RaiseEvent DetectionMouvements(Me, New EventArgsDetectionMouvement(Image.DateHeure))
            End If
        End If

        _GrisPrecedent = Gris
        _ZonePrecedente = Zone
    End Sub

    ''' <summary>
    ''' Retire les réceptions de plus d'une seconde (à appeler sous SyncLock _Receptions).
    ''' </summary>
    Private Sub OublierReceptions()
        Dim Limite As DateTime = DateTime.UtcNow.AddSeconds(-1)
        While _Receptions.Count <> 0 AndAlso _Receptions.Peek().Key <= Limite
            _Receptions.Dequeue()
        End While
    End Sub

    ''' <summary>
    ''' Change l'état de la connexion et lève ConnexionChange s'il a changé.
    ''' </summary>
    Private Sub ChangerConnexion(ByVal Connexion As EnumConnexion)
        SyncLock _VerrouConnexion
            If _Connexion = Connexion Then Return
            _Connexion = Connexion
        End SyncLock
        RaiseEvent ConnexionChange(Me, EventArgs.Empty)
    End Sub

#End Region

#Region " Classe "

    Public Enum EnumConnexion
        Deconnecte
        ConnexionEnCours
        Connecte
    End Enum

    ''' <summary>
    ''' Requêtes envoyées à la caméra, annoncées avec leur réponse dans EventArgsDonneesRecues.
    ''' </summary>
    Public Enum EnumCommande
        LireVideoMjpg
        LireAdresseMac
        LireDateHeure
        EcrireDateHeure
        Panoramique
        Inclinaison
        Zoom
        Luminosite
        MiseAuPoint
        Optique
        MiseAuPointAutomatique
        OptiqueAutomatique
        MiseAuPointAutomatiqueOpticsSetup
        MiseAuPointOpticsSetup
        ZoomOpticsSetup
    End Enum

    ''' <summary>
    ''' Une image du flux : l'heure de l'horloge caméra (heure locale) et le fichier JPEG.
    ''' </summary>
    Public Class ImageRecue

        Public DateHeure As DateTime = DateTime.MinValue
        Public Octets() As Byte = Nothing

        Public Sub New(ByVal DateHeure As DateTime, ByVal Octets() As Byte)
            Me.DateHeure = DateHeure
            Me.Octets = Octets
        End Sub

    End Class

    Public Class EventArgsCameraImage
        Inherits EventArgs

        Public ImagesRecues() As ImageRecue

        Public Sub New(ByVal ImagesRecues() As ImageRecue)
            Me.ImagesRecues = ImagesRecues
        End Sub

    End Class

    Public Class EventArgsDonneesRecues
        Inherits EventArgs

        Public Commande As EnumCommande
        ''' <summary>
        ''' Code HTTP de la réponse, 0 si la caméra n'a pas répondu.
        ''' </summary>
        Public CodeHttp As HttpStatusCode
        ''' <summary>
        ''' Texte de la réponse (Encodage) suivi d'un octet nul.
        ''' </summary>
        Public Octets() As Byte

        Public Sub New(ByVal Commande As EnumCommande, ByVal CodeHttp As HttpStatusCode, ByVal Octets() As Byte)
            Me.Commande = Commande
            Me.CodeHttp = CodeHttp
            Me.Octets = Octets
        End Sub

    End Class

    Public Class EventArgsDetectionMouvement
        Inherits EventArgs

        ''' <summary>
        ''' DateHeure de l'image où le mouvement a été détecté.
        ''' </summary>
        Public DateHeure As DateTime

        Public Sub New(ByVal DateHeure As DateTime)
            Me.DateHeure = DateHeure
        End Sub

    End Class

#End Region

End Class
