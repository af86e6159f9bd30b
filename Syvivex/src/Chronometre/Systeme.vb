#Region " Imports "

Imports System.IO
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Threading.Tasks

#End Region

Namespace Chronometre
''' <summary>
''' Connexion à un système de chronométrage, par un port série ou en TCP : reçoit ses états et
''' ses passages (photocellules et transpondeurs), et recopie chaque ligne reçue dans un fichier.
''' Les lignes sont lues sur un thread de lecture, et une photocellule retenue (transpondeurs
''' manqués) est transmise depuis un thread du pool : tous les évènements arrivent hors du thread
''' de l'interface, un formulaire doit y repasser (BeginInvoke).
''' </summary>
''' <remarks>
''' Protocole Texte (EnumProtocole.Texte, le seul) : lignes ASCII terminées par CR LF (LF seul
''' accepté), champs séparés par ";". Port série : 9600 bauds, 8 bits, sans parité, 1 bit d'arrêt.
'''   Demande d'état (programme -> chronomètre) : "?"
'''   Etat (chronomètre -> programme)           : "E;[texte]"                        ex. "E;PRET"
'''   Passage (chronomètre -> programme)        : "P;[canal];[transpondeur];[temps]" ex. "P;1;0;10:15:42.1234"
'''     canal : 1 à 10 ; transpondeur : 0 pour une photocellule, sinon le numéro du transpondeur ;
'''     temps : h:mm:ss.ffff, heure du jour ou temps de course selon le réglage du chronomètre
'''     (TempsCourseHeureJour), les heures d'un temps de course pouvant dépasser 23.
''' La demande d'état est envoyée à l'ouverture : la connexion reste "en cours" jusqu'à la première
''' ligne d'état ou de passage du chronomètre, qui montre qu'il répond.
''' </remarks>
Public Class Systeme

#Region " Enumérations "

    Public Enum EnumConnexion
        Deconnecte
        ConnexionEnCours
        Connecte
    End Enum

    Public Enum EnumProtocole
        Texte
    End Enum

#End Region

#Region " Constantes "

    Public Const NB_CANAUX As Integer = 10
    ''' <summary>
    ''' Attente maximale de la connexion TCP (ms).
    ''' </summary>
    Private Const DELAI_CONNEXION As Integer = 5000
    ''' <summary>
    ''' Attente maximale d'une lecture sur le port série (ms) ; la lecture n'a lieu qu'une fois des
    ''' données arrivées.
    ''' </summary>
    Private Const DELAI_LECTURE As Integer = 200
    ''' <summary>
    ''' Pause entre deux regards sur le port série quand rien n'est arrivé (ms).
    ''' </summary>
    Private Const ATTENTE_DONNEES As Integer = 10
    Private Const DEMANDE_ETAT As String = "?"

#End Region

#Region " Variables "

    Private _Connexion As EnumConnexion = EnumConnexion.Deconnecte
    ''' <summary>
    ''' Le port série ou le client TCP ouvert ; le fermer réveille le thread de lecture.
    ''' </summary>
    Private _Liaison As IDisposable
    Private _Lecture As Thread
    Private _Arreter As Boolean
    Private _Fichier As StreamWriter
    ''' <summary>
    ''' Photocellules en attente du transpondeur de leur canal (DetecterTranspondeursManques) ;
    ''' la liste sert aussi de verrou pour _Fichier.
    ''' </summary>
    Private ReadOnly _PhotocellulesRetenues As New List(Of EventArgsPassage)

#End Region

#Region " Evènements "

    ''' <summary>
    ''' Se produit à chaque changement de Connexion.
    ''' </summary>
    Public Event ConnexionChange(ByVal Sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Se produit à la réception d'une ligne d'état du chronomètre.
    ''' </summary>
    Public Event EtatRecu(ByVal Sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Se produit à la réception d'un passage (une photocellule retenue : à la fin de son délai).
    ''' </summary>
    Public Event PassageRecu(ByVal Sender As Object, ByVal e As EventArgsPassage)

#End Region

#Region " Propriétés "

    Public ReadOnly Property Connexion As EnumConnexion
        Get
            Return _Connexion
        End Get
    End Property

    ''' <summary>
    ''' Les temps reçus sont des heures du jour, sinon des temps de course (voir EventArgsPassage).
    ''' </summary>
    Public Property TempsCourseHeureJour As Boolean = True

    ''' <summary>
    ''' Une photocellule n'est transmise que si aucun transpondeur n'arrive sur son canal dans le
    ''' délai TempsTranspondeursManques de ce canal ; sinon elle est oubliée. Les transpondeurs sont
    ''' toujours transmis.
    ''' </summary>
    Public Property DetecterTranspondeursManques As Boolean

    ''' <summary>
    ''' Délai d'attente du transpondeur (ms) pour chacun des NB_CANAUX canaux, à partir de 0.
    ''' </summary>
    Public ReadOnly Property TempsTranspondeursManques As Integer() = New Integer(NB_CANAUX - 1) {}

#End Region

#Region " Méthodes publiques "

    ''' <summary>
    ''' Ouvre la connexion par un port série. Lève une exception si le port ne s'ouvre pas.
    ''' </summary>
    ''' <param name="Protocole">Seul EnumProtocole.Texte existe.</param>
    Public Sub OuvrirConnexion(ByVal PortSerie As String, ByVal Protocole As EnumProtocole)
        Ouvrir(Function()
                   Dim Port As New SerialPort(PortSerie) With {.ReadTimeout = DELAI_LECTURE}
                   _Liaison = Port
                   Port.Open()
                   Return Port.BaseStream
               End Function)
    End Sub

    ''' <summary>
    ''' Ouvre la connexion TCP vers AdresseIP:PortDistant. Lève une exception si elle ne s'ouvre pas
    ''' dans les DELAI_CONNEXION ms.
    ''' </summary>
    ''' <param name="Protocole">Seul EnumProtocole.Texte existe.</param>
    ''' <param name="AdresseLocale">Adresse locale de la connexion, "" = toutes.</param>
    ''' <param name="PortLocal">Port local de la connexion, 0 = choisi par le système.</param>
    Public Sub OuvrirConnexion(ByVal AdresseIP As String, ByVal PortDistant As Integer, ByVal Protocole As EnumProtocole, ByVal AdresseLocale As String, ByVal PortLocal As Integer)
        Ouvrir(Function()
                   Dim Client As New TcpClient(AddressFamily.InterNetwork)
                   _Liaison = Client
                   ' Un port local fixe se réutilise aussitôt après une fermeture.
                   Client.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
                   Client.Client.Bind(New IPEndPoint(If(AdresseLocale = "", IPAddress.Any, IPAddress.Parse(AdresseLocale)), PortLocal))
                   Dim Resultat As IAsyncResult = Client.BeginConnect(AdresseIP, PortDistant, Nothing, Nothing)
                   If Not Resultat.AsyncWaitHandle.WaitOne(DELAI_CONNEXION) Then Throw New TimeoutException()
                   Client.EndConnect(Resultat)
                   Return Client.GetStream()
               End Function)
    End Sub

    ''' <summary>
    ''' Ferme la connexion ; les photocellules retenues sont oubliées.
    ''' </summary>
    Public Sub FermerConnexion()
        _Arreter = True
        If _Liaison IsNot Nothing Then _Liaison.Dispose()
        If _Lecture IsNot Nothing Then _Lecture.Join()
        _Liaison = Nothing
        _Lecture = Nothing
        SyncLock _PhotocellulesRetenues
            _PhotocellulesRetenues.Clear()
        End SyncLock
        ChangerConnexion(EnumConnexion.Deconnecte)
    End Sub

    ''' <summary>
    ''' Ouvre le fichier où chaque ligne reçue est recopiée ; son dossier est créé s'il manque.
    ''' </summary>
    ''' <param name="Chemin">Chemin du fichier ; "\" y est pris comme séparateur de dossiers.</param>
    ''' <param name="Ecraser">Remplace le fichier existant, sinon les lignes s'y ajoutent.</param>
    Public Sub OuvrirFichierDonneesRecues(ByVal Chemin As String, ByVal Ecraser As Boolean)
        Chemin = Chemin.Replace("\"c, Path.DirectorySeparatorChar)
        Directory.CreateDirectory(Path.GetDirectoryName(Chemin))
        SyncLock _PhotocellulesRetenues
            If _Fichier IsNot Nothing Then _Fichier.Close()
            _Fichier = New StreamWriter(Chemin, Not Ecraser) With {.AutoFlush = True}
        End SyncLock
    End Sub

    Public Sub FermerFichierDonneesRecues()
        SyncLock _PhotocellulesRetenues
            If _Fichier IsNot Nothing Then _Fichier.Close()
            _Fichier = Nothing
        End SyncLock
    End Sub

#End Region

#Region " Méthodes privées "

    ''' <summary>
    ''' Ferme la connexion ouverte, ouvre la liaison, démarre le thread de lecture et envoie la
    ''' demande d'état. Si la liaison ne s'ouvre pas, la connexion finit Deconnecte et l'exception
    ''' est relancée.
    ''' </summary>
    ''' <param name="OuvrirLiaison">Ouvre la liaison, la range dans _Liaison et retourne son flux.</param>
    Private Sub Ouvrir(ByVal OuvrirLiaison As Func(Of Stream))
        FermerConnexion()
        ChangerConnexion(EnumConnexion.ConnexionEnCours)
        Try
            Dim Flux As Stream = OuvrirLiaison()
            _Arreter = False
            _Lecture = New Thread(Sub() Lire(Flux)) With {.IsBackground = True, .Name = "Chronometre"}
            _Lecture.Start()
            Dim Demande As Byte() = Text.Encoding.ASCII.GetBytes(DEMANDE_ETAT & vbCrLf)
            Flux.Write(Demande, 0, Demande.Length)
        Catch
            FermerConnexion()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Thread de lecture : découpe le flux en lignes jusqu'à la fermeture de la liaison. Une
    ''' liaison perdue (fin du flux, erreur) met la connexion à Deconnecte.
    ''' </summary>
    Private Sub Lire(ByVal Flux As Stream)
        Dim Octets(1023) As Byte
        Dim Ligne As New Text.StringBuilder
        Dim Nombre As Integer

        Dim Port As SerialPort = TryCast(_Liaison, SerialPort)
        Do Until _Arreter
            Try
                ' Port série : les données sont attendues sans lecture bloquante, qui sous Mono
                ' empêche le processus de se terminer (End) ; seul ce qui est arrivé est lu.
                If Port IsNot Nothing AndAlso Port.BytesToRead = 0 Then
                    Thread.Sleep(ATTENTE_DONNEES)
                    Nombre = -1
                Else
                    Nombre = Flux.Read(Octets, 0, Octets.Length)
                End If
            Catch ex As TimeoutException
                ' Port série : rien reçu pendant DELAI_LECTURE.
                Nombre = -1
            Catch ex As Exception
                ' Liaison fermée ou perdue.
                Nombre = 0
            End Try
            If Nombre = 0 Then Exit Do

            For Index As Integer = 0 To Nombre - 1
                If Octets(Index) = 10 Then
                    TraiterLigne(Ligne.ToString.TrimEnd(ControlChars.Cr))
                    Ligne.Clear()
                Else
                    Ligne.Append(ChrW(Octets(Index)))
                End If
            Next
        Loop

        If Not _Arreter Then ChangerConnexion(EnumConnexion.Deconnecte)
    End Sub

    ''' <summary>
    ''' Recopie la ligne dans le fichier, puis transmet l'état ou le passage qu'elle porte. Une ligne
    ''' inconnue ou mal formée est seulement recopiée (et l'erreur tracée).
    ''' </summary>
    Private Sub TraiterLigne(ByVal Ligne As String)
        Try
            SyncLock _PhotocellulesRetenues
                If _Fichier IsNot Nothing Then _Fichier.WriteLine(Ligne)
            End SyncLock

            Dim Champs As String() = Ligne.Split(";"c)
            Select Case Champs(0)
                Case "E"
                    ChangerConnexion(EnumConnexion.Connecte)
                    RaiseEvent EtatRecu(Me, EventArgs.Empty)
                Case "P"
                    Dim Canal As Integer = Integer.Parse(Champs(1)) - 1
                    If Canal < 0 OrElse Canal >= NB_CANAUX Then Throw New FormatException("Canal " & Champs(1))
                    Dim Passage As New EventArgsPassage(Canal, Integer.Parse(Champs(2)), LireTemps(Champs(3)), TempsCourseHeureJour)
                    ChangerConnexion(EnumConnexion.Connecte)
                    TraiterPassage(Passage)
            End Select
        Catch ex As Exception
            TraceApp.Ecrire(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lit un temps "h:mm:ss.ffff" (heures sans limite, secondes décimales).
    ''' </summary>
    Private Shared Function LireTemps(ByVal Texte As String) As TimeSpan
        Dim Parties As String() = Texte.Split(":"c)
        Return New TimeSpan(Integer.Parse(Parties(0)), Integer.Parse(Parties(1)), 0) +
               TimeSpan.FromTicks(CLng(Decimal.Parse(Parties(2), Globalization.CultureInfo.InvariantCulture) * TimeSpan.TicksPerSecond))
    End Function

    ''' <summary>
    ''' Transmet un passage. Avec DetecterTranspondeursManques, une photocellule est retenue le
    ''' délai de son canal, et un transpondeur efface la plus ancienne photocellule retenue de son
    ''' canal.
    ''' </summary>
    Private Sub TraiterPassage(ByVal Passage As EventArgsPassage)
        If Passage.EstPhotocellule AndAlso DetecterTranspondeursManques Then
            SyncLock _PhotocellulesRetenues
                _PhotocellulesRetenues.Add(Passage)
            End SyncLock
            Task.Delay(TempsTranspondeursManques(Passage.Canal)).ContinueWith(Sub(Tache) TransmettrePhotocelluleRetenue(Passage))
            Return
        End If

        If Not Passage.EstPhotocellule Then
            SyncLock _PhotocellulesRetenues
                _PhotocellulesRetenues.Remove(_PhotocellulesRetenues.Find(Function(Photocellule) Photocellule.Canal = Passage.Canal))
            End SyncLock
        End If
        RaiseEvent PassageRecu(Me, Passage)
    End Sub

    ''' <summary>
    ''' Fin du délai d'une photocellule : transmise si aucun transpondeur ne l'a effacée entre-temps.
    ''' </summary>
    Private Sub TransmettrePhotocelluleRetenue(ByVal Passage As EventArgsPassage)
        Dim TranspondeurManque As Boolean
        SyncLock _PhotocellulesRetenues
            TranspondeurManque = _PhotocellulesRetenues.Remove(Passage)
        End SyncLock
        If TranspondeurManque Then RaiseEvent PassageRecu(Me, Passage)
    End Sub

    Private Sub ChangerConnexion(ByVal Etat As EnumConnexion)
        If _Connexion <> Etat Then
            _Connexion = Etat
            RaiseEvent ConnexionChange(Me, EventArgs.Empty)
        End If
    End Sub

#End Region

End Class
End Namespace
