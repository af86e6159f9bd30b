' Holds the application's user settings, from camera connection and display options to recording
' triggers and per-channel arrays, and persists them as Settings.xml in the data directory. The
' constructor sets every default and picks the interface language from the system culture when a
' dictionary exists for it. Lire loads the file through Fonctions.SerialiserXml and falls back to
' a freshly constructed instance when nothing comes back. Ecrire writes an instance to the same
' path. The two array properties keep their backing arrays at NB_CANAUX entries, whatever length
' is assigned.
Option Explicit On

Imports Syvivex

<Serializable, Reflection.Obfuscation(Exclude:=True)> Public Class Parametres

    Private Const FICHIER As String = "Settings.xml"

    ''' <summary>
    ''' Fixed length for both per-channel arrays. Changing it makes the property setters trim or pad
    ''' arrays from previously saved files to the new count.
    ''' </summary>
    Public Const NB_CANAUX As Integer = 10

    Public Langue As String
    Public FichierCamera As String
    Public AdresseIp As String
    Public Utilisateur As String
    Public MotPasse As String
    Public ImagesSeconde As Integer
    Public Compression As Integer
    Public Resolution As String
    Public Zoom As Integer
    Public PourcentageLargeurSeparateur As Integer
    Public AfficherTempsEcouleNavigation As Boolean
    Public AfficherTempsEcouleSurImage As Boolean
    Public AfficherDateHeureSurImage As Boolean
    Public ChronometreConnexion As Chronometre.Connexion
    ''' <summary>
    ''' Starts with NB_CANAUX entries, all False. The constructor switches on only the first two.
    ''' </summary>
    Private _CanauxActifs As Boolean() = New Boolean(NB_CANAUX - 1) {}
    Public ActiverBoutonPoussoir As Boolean
    Public PortSerieBoutonPoussoir As String
    Public EnregistrerEnContinu As Boolean
    Public EnregistrerDetectionSystemeChronometrage As Boolean
    Public EnregistrerDetectionMouvement As Boolean
    Public RectangleDetectionMouvements As Rectangle
    Public EnregistrementPhotoCellule As Boolean
    Public EnregistrementPhotoCelulleManque As Integer
    Public EnregistrementTranspondeur As Boolean
    Public EnregistrementTranspondeurManque As Integer
    Public EnregistrementDifferencesTranspondeurManque As Boolean
    Private _DifferencesTranspondeurManque As Integer() = New Integer(NB_CANAUX - 1) {}
    Public NiveauMouvement As Single
    Public DifferencePixel As Integer
    Public MemoireTamponAvantPassage As Integer
    Public MemoireTamponApresPassage As Integer
    Public FiltrerEnregistrement As Byte
    Public TrierEnregistrement As String
    Public DefilementAutomatiqueEnregistrement As Boolean
    Public AfficherDernierEnregistrement As Boolean
    Public CoordonneesFormCameraControle As Point

    Public Property CanauxActifs As Boolean()
        Get
            Return _CanauxActifs
        End Get
        Set(value As Boolean())
            _CanauxActifs = value
            ' A file saved with a different channel count is brought to exactly NB_CANAUX entries
            ' here. Extra entries are dropped and missing ones start False. After a resize the
            ' property no longer holds the caller's array.
            If _CanauxActifs.Length <> NB_CANAUX Then
                ReDim Preserve _CanauxActifs(NB_CANAUX - 1)
            End If
        End Set
    End Property

    Public Property DifferencesTranspondeurManque As Integer()
        Get
            Return _DifferencesTranspondeurManque
        End Get
        Set(value As Integer())
            _DifferencesTranspondeurManque = value
            ' Resizes the same way as CanauxActifs, but padded entries become 0 rather than the
            ' 200 the constructor gives each channel.
            If _DifferencesTranspondeurManque.Length <> NB_CANAUX Then
                ReDim Preserve _DifferencesTranspondeurManque(NB_CANAUX - 1)
            End If
        End Set
    End Property

    Public Sub New()
        ' The dictionary list is fetched first so that the system language can be checked against
        ' it before falling back to English.
        Dim Langues As String() = Fonctions.Langue.ObtenirLangues()

        ' Langue du système
        Me.Langue = Globalization.CultureInfo.InstalledUICulture.TwoLetterISOLanguageName

        ' Si la langue n'a pas de dictionnaire, utiliser l'anglais
        If Array.IndexOf(Langues, Me.Langue) = -1 Then
            Me.Langue = "en"
        End If

        Me.FichierCamera = ""
        Me.AdresseIp = "192.168.0.90"
        Me.Utilisateur = "root"
        Me.MotPasse = ""
        Me.ImagesSeconde = 5
        Me.Compression = 30 ' Nombre entre 1 meilleur à 100 pire
        Me.Resolution = ""
        Me.Zoom = 100
        Me.PourcentageLargeurSeparateur = 90
        Me.AfficherTempsEcouleNavigation = False
        Me.AfficherTempsEcouleSurImage = True
        Me.AfficherDateHeureSurImage = True
        Me.ChronometreConnexion = New Chronometre.Connexion
        Me._CanauxActifs(0) = True  ' Premier canal actif par défaut
        Me._CanauxActifs(1) = True  ' Deuxième canal actif par défaut
        Me.ActiverBoutonPoussoir = False
        Me.PortSerieBoutonPoussoir = "COM1"
        Me.EnregistrerEnContinu = True
        Me.EnregistrerDetectionSystemeChronometrage = False
        Me.EnregistrerDetectionMouvement = False
        Me.RectangleDetectionMouvements = Rectangle.Empty
        Me.EnregistrementPhotoCellule = True

        ' Délais utilisés lorsque les composantes ne sont pas liées
        ' aux caméras (enregistrement immédiat)
        Me.EnregistrementPhotoCelulleManque = 200
        Me.EnregistrementTranspondeur = True
        Me.EnregistrementTranspondeurManque = 200
        Me.EnregistrementDifferencesTranspondeurManque = False
        For i As Integer = 0 To NB_CANAUX - 1
            ' Every channel starts with the same delay as the single photocell and transponder
            ' values above.
            Me._DifferencesTranspondeurManque(i) = 200
        Next

        Me.NiveauMouvement = 0.2F
        Me.DifferencePixel = 15
        Me.MemoireTamponAvantPassage = 1000
        Me.MemoireTamponApresPassage = 1000
        Me.FiltrerEnregistrement = 0
        Me.TrierEnregistrement = ""
        Me.DefilementAutomatiqueEnregistrement = True
        Me.AfficherDernierEnregistrement = False
        Me.CoordonneesFormCameraControle = Point.Empty
    End Sub

    Public Shared Function Lire() As Parametres
        ' CType passes Nothing through unchanged, so a read that yields nothing reaches the check
        ' below. A returned object of another type would instead raise an InvalidCastException
        ' here.
        Lire = CType(
            Fonctions.SerialiserXml.Lire(
                IO.Path.Combine(Fonctions.Fichier.ObtenirRepertoireData(), FICHIER),
                GetType(Parametres)
            ),
            Parametres
        )

        ' The defaults are returned without being written back, because Lire itself makes no call
        ' to Ecrire.
        If Lire Is Nothing Then
            Lire = New Parametres()
        End If
    End Function

    Public Shared Sub Ecrire(Parametres As Parametres)
        ' Builds the same directory and file name as Lire, so the next Lire reads the file written
        ' here.
        Fonctions.SerialiserXml.Ecrire(IO.Path.Combine(Fonctions.Fichier.ObtenirRepertoireData(), FICHIER), Parametres)
    End Sub

End Class
