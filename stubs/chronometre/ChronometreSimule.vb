' Tient lieu du système de chronométrage (décodeur de photocellules et de transpondeurs) auquel
' CameraRecorder se connecte par Syvivex.Chronometre.Systeme : il parle le protocole Texte décrit
' dans Syvivex/src/Chronometre/Systeme.vb, sur 127.0.0.1:[port] (serveur TCP) ou sur une ligne
' série (un bout d'une paire socat, ouvert avec LD_PRELOAD=stubs/serial/libptyioctl.so).
'
' Ligne de commande : ChronometreSimule.exe (tcp [port] | serie [chemin]) [course] [commande]...
'   course : les passages portent le temps de course (horloge de course partie au démarrage),
'            sinon l'heure du jour de sa propre horloge.
'   Les commandes de la ligne de commande (une par argument) sont exécutées après la première
'   demande d'état reçue, puis celles de l'entrée standard (une par ligne) :
'     photocellule [canal]                    une photocellule seule (son transpondeur est manqué)
'     transpondeur [canal] [numero]           un transpondeur seul
'     passage [canal] [numero] [delai ms]     une photocellule puis son transpondeur après le délai
'   Canaux de 1 à 10. Il écrit "pret" sur la sortie standard quand il attend les connexions.

Imports System.IO
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module ChronometreSimule

    ''' <summary>Flux des programmes connectés, qui reçoivent chaque ligne envoyée.</summary>
    Private ReadOnly Connectes As New List(Of Stream)
    Private ReadOnly PremiereDemande As New ManualResetEvent(False)
    Private ReadOnly Course As Stopwatch = Stopwatch.StartNew()
    Private TempsCourse As Boolean

    Sub Main(Arguments As String())
        TempsCourse = Arguments.Length > 2 AndAlso Arguments(2) = "course"
        If Arguments(0) = "tcp" Then
            Dim Ecoute As New TcpListener(IPAddress.Loopback, CInt(Arguments(1)))
            Ecoute.Start()
            Demarrer(Sub()
                         Do
                             Dim Client As TcpClient = Ecoute.AcceptTcpClient()
                             Demarrer(Sub() Servir(Client.GetStream()))
                         Loop
                     End Sub)
        Else
            Dim Port As New SerialPort(Arguments(1))
            Port.Open()
            Demarrer(Sub() Servir(Port.BaseStream))
        End If
        Console.WriteLine("pret")

        Dim Premiere As Integer = If(TempsCourse, 3, 2)
        If Arguments.Length > Premiere Then
            PremiereDemande.WaitOne()
            For Index As Integer = Premiere To Arguments.Length - 1
                Executer(Arguments(Index))
            Next
        End If
        Dim Commande As String = Console.ReadLine()
        While Commande IsNot Nothing
            Executer(Commande)
            Commande = Console.ReadLine()
        End While
        ' Fin de l'entrée standard : il continue de servir jusqu'à son arrêt.
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Private Sub Demarrer(Travail As ThreadStart)
        Dim Fil As New Thread(Travail)
        Fil.IsBackground = True
        Fil.Start()
    End Sub

    ''' <summary>Lit les lignes d'un programme connecté et répond à ses demandes d'état.</summary>
    Private Sub Servir(Flux As Stream)
        SyncLock Connectes
            Connectes.Add(Flux)
        End SyncLock
        Try
            Dim Lecteur As New StreamReader(Flux, Text.Encoding.ASCII)
            Dim Ligne As String = Lecteur.ReadLine()
            While Ligne IsNot Nothing
                If Ligne = "?" Then
                    Envoyer(Flux, "E;PRET")
                    PremiereDemande.Set()
                End If
                Ligne = Lecteur.ReadLine()
            End While
        Catch ex As IOException
        End Try
        SyncLock Connectes
            Connectes.Remove(Flux)
        End SyncLock
    End Sub

    Private Sub Envoyer(Flux As Stream, Ligne As String)
        Dim Octets As Byte() = Text.Encoding.ASCII.GetBytes(Ligne & vbCrLf)
        SyncLock Connectes
            Flux.Write(Octets, 0, Octets.Length)
        End SyncLock
    End Sub

    ''' <summary>Envoie un passage à tous les programmes connectés, au temps de son horloge.</summary>
    Private Sub EnvoyerPassage(Canal As String, Transpondeur As String)
        Dim Temps As TimeSpan = If(TempsCourse, Course.Elapsed, Date.Now.TimeOfDay)
        Dim Ligne As String = String.Format("P;{0};{1};{2}:{3:mm\:ss\.ffff}", Canal, Transpondeur, Math.Floor(Temps.TotalHours), Temps)
        SyncLock Connectes
            For Each Flux As Stream In Connectes.ToArray()
                Try
                    Envoyer(Flux, Ligne)
                Catch ex As IOException
                    Connectes.Remove(Flux)
                End Try
            Next
        End SyncLock
    End Sub

    Private Sub Executer(Commande As String)
        Dim Mots As String() = Commande.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Try
            Select Case Mots(0)
                Case "photocellule"
                    EnvoyerPassage(Mots(1), "0")
                Case "transpondeur"
                    EnvoyerPassage(Mots(1), Mots(2))
                Case "passage"
                    EnvoyerPassage(Mots(1), "0")
                    Thread.Sleep(CInt(Mots(3)))
                    EnvoyerPassage(Mots(1), Mots(2))
                Case Else
                    Throw New ArgumentException(Commande)
            End Select
        Catch ex As Exception
            Console.Error.WriteLine("Commande invalide : " & Commande)
        End Try
    End Sub

End Module
