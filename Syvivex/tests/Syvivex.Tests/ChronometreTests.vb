Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Syvivex.Chronometre

''' <summary>
''' Systeme comme FormMain l'utilise, contre le chronomètre de remplacement
''' (stubs/chronometre, à construire avant), en TCP et sur une paire socat.
''' </summary>
Public Class ChronometreTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test starts with its own
    ''' Systeme and empty lists, and Dispose cleans up after it.
    ''' </summary>
    Private ReadOnly Chronometre As New Systeme
    Private ReadOnly Etats As New List(Of Systeme.EnumConnexion)
    Private ReadOnly Passages As New List(Of EventArgsPassage)
    ''' <summary>
    ''' Counts EtatRecu events.
    ''' </summary>
    Private EtatsRecus As Integer
    Private Simule As Process
    Private Paire As Process

    Public Sub New()
        ' Handlers append under a lock on the list itself, the same lock the assertions do not
        ' take, so appends from the connection do not collide with each other.
        AddHandler Chronometre.ConnexionChange, Sub(Sender, e)
                                                    SyncLock Etats
                                                        Etats.Add(Chronometre.Connexion)
                                                    End SyncLock
                                                End Sub
        AddHandler Chronometre.EtatRecu, Sub(Sender, e) EtatsRecus += 1
        AddHandler Chronometre.PassageRecu, Sub(Sender, e)
                                                SyncLock Passages
                                                    Passages.Add(e)
                                                End SyncLock
                                            End Sub
    End Sub

    ''' <summary>
    ''' Runs after each test, passed or failed: closes the connection and the received-data file,
    ''' then stops both processes, even when a test never started one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Chronometre.FermerConnexion()
        Chronometre.FermerFichierDonneesRecues()
        Arreter(Simule)
        Arreter(Paire)
    End Sub

    ''' <summary>Démarre le chronomètre de remplacement et attend qu'il écoute.</summary>
    Private Sub DemarrerChronometre(Arguments As String)
        Simule = DemarrerSimule("chronometre", "ChronometreSimule", Arguments)
        ' The simulator prints "pret" once it listens; reading it first keeps the test from
        ' connecting too early.
        Assert.Equal("pret", Simule.StandardOutput.ReadLine())
    End Sub

    Private Sub OuvrirTcp(Port As Integer)
        ' The last argument is the local port to connect from (see the final test); opening
        ' returns before Connecte, so the state is polled.
        Chronometre.OuvrirConnexion("127.0.0.1", Port, Systeme.EnumProtocole.Texte, "", 0)
        Assert.True(Attendre(Function() Chronometre.Connexion = Systeme.EnumConnexion.Connecte))
    End Sub

    <Fact>
    Public Sub Tcp_EtatsPassagesALHeureDuJourEtFichierDesLignesRecues()
        Dim Port As Integer = PortLibre()
        ' A random name under the temp folder, so the folder does not exist yet.
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        DemarrerChronometre("tcp " & Port)
        ' Time-of-day mode: passages carry DateHeure values and zero race times, as asserted
        ' below.
        Chronometre.TempsCourseHeureJour = True
        ' Comme FormMain : "Log\" dans un dossier où Log n'existe pas encore.
        Chronometre.OuvrirFichierDonneesRecues(Dossier & "/Log\jour.txt", False)

        OuvrirTcp(Port)
        ' By the time Connecte is seen, the state reply has been received exactly once.
        Assert.Equal(1, EtatsRecus)
        Simule.StandardInput.WriteLine("photocellule 2")
        Assert.True(Attendre(Function() Passages.Count = 1))
        ' Rouvert sans écraser : les lignes déjà reçues restent.
        Chronometre.FermerFichierDonneesRecues()
        ' Reopening with False must append: the log checked at the end still holds the lines from
        ' before this reopen.
        Chronometre.OuvrirFichierDonneesRecues(Dossier & "/Log\jour.txt", False)
        Simule.StandardInput.WriteLine("transpondeur 3 123")
        Assert.True(Attendre(Function() Passages.Count = 2))

        With Passages(0)
            Assert.True(.EstPhotocellule)
            Assert.Equal(1, .Canal)
            Assert.Equal(0, .Transpondeur)
            Assert.InRange(.DateHeurePhotocellule, Date.Now.AddSeconds(-3), Date.Now)
            Assert.Equal(TimeSpan.Zero, .TempsPhotocellule)
        End With
        With Passages(1)
            Assert.False(.EstPhotocellule)
            Assert.Equal(2, .Canal)
            Assert.Equal(123, .Transpondeur)
            Assert.InRange(.DateHeureTranspondeur, Passages(0).DateHeurePhotocellule, Date.Now)
            Assert.Equal(TimeSpan.Zero, .TempsTranspondeur)
        End With

        ' Chronomètre arrêté : la liaison est perdue.
        Arreter(Simule)
        Assert.True(Attendre(Function() Chronometre.Connexion = Systeme.EnumConnexion.Deconnecte))
        ' The connection passed through exactly these three states, in this order.
        Assert.Equal("ConnexionEnCours Connecte Deconnecte", String.Join(" ", Etats))

        Chronometre.FermerFichierDonneesRecues()
        ' The "Log\" part of the opened path became a real Log folder inside Dossier.
        Dim Lignes As String() = File.ReadAllLines(Path.Combine(Dossier, "Log", "jour.txt"))
        ' Three lines: the state reply, then one line per passage, so nothing was lost across the
        ' close and reopen.
        Assert.Equal(3, Lignes.Length)
        Assert.Equal("E;PRET", Lignes(0))
        ' The log keeps the raw channel number, 2, and a time with four fractional digits.
        Assert.Matches("^P;2;0;\d+:\d\d:\d\d\.\d{4}$", Lignes(1))
        Assert.StartsWith("P;3;123;", Lignes(2))
        Directory.Delete(Dossier, True)
    End Sub

    <Fact>
    Public Sub Serie_PassagesEnTempsDeCourse()
        Dim CheminA As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim CheminB As String = CheminA & "b"
        Paire = DemarrerPairePty(CheminA, CheminB)
        Try
            ' Started before the simulator, so its elapsed time is an upper bound for any race
            ' time the simulator reports.
            Dim Course As Stopwatch = Stopwatch.StartNew()
            DemarrerChronometre("serie " & CheminB & " course")
            Chronometre.TempsCourseHeureJour = False

            Chronometre.OuvrirConnexion(CheminA, Systeme.EnumProtocole.Texte)
            Assert.True(Attendre(Function() Chronometre.Connexion = Systeme.EnumConnexion.Connecte))
            ' One "passage" line yields two passages: photocell on Canal 3 (4 sent), then
            ' transponder 45 about 300 ms later.
            Simule.StandardInput.WriteLine("passage 4 45 300")
            Assert.True(Attendre(Function() Passages.Count = 2))

            With Passages(0)
                Assert.True(.EstPhotocellule)
                Assert.Equal(3, .Canal)
                Assert.InRange(.TempsPhotocellule, TimeSpan.FromTicks(1), Course.Elapsed)
                ' In race-time mode the date fields stay at Date.MinValue.
                Assert.Equal(Date.MinValue, .DateHeurePhotocellule)
            End With
            With Passages(1)
                Assert.Equal(45, .Transpondeur)
                ' The gap between the two race times must be at least the 300 ms asked for, at
                ' most 2 s.
                Assert.InRange(.TempsTranspondeur - Passages(0).TempsPhotocellule, TimeSpan.FromMilliseconds(300), TimeSpan.FromSeconds(2))
                Assert.Equal(Date.MinValue, .DateHeureTranspondeur)
            End With
        Finally
            ' Les liens de socat restent après son arrêt.
            File.Delete(CheminA)
            ' Both link paths are deleted by hand, since they outlive the process that made them.
            File.Delete(CheminB)
        End Try
    End Sub

    <Fact>
    Public Sub TranspondeursManques_PhotocelluleTransmiseSeulementSansTranspondeurDansLeDelaiDuCanal()
        Dim Port As Integer = PortLibre()
        DemarrerChronometre("tcp " & Port)
        Chronometre.DetecterTranspondeursManques = True
        ' Index 0 gives Canal 0 a 2000 ms delay and index 1 gives Canal 1 a 50 ms delay; "passage
        ' 1 …" and "passage 2 …" arrive on these two channels.
        Chronometre.TempsTranspondeursManques(0) = 2000
        Chronometre.TempsTranspondeursManques(1) = 50
        OuvrirTcp(Port)

        ' Canal 1 : transpondeur 200 ms après la photocellule, dans le délai. Canal 2 : 500 ms
        ' après, hors délai : la photocellule est transmise avant lui.
        Simule.StandardInput.WriteLine("passage 1 7 200")
        Simule.StandardInput.WriteLine("passage 2 8 500")
        Assert.True(Attendre(Function() Passages.Count = 3))
        ' Canal 0's photocell must still be held back once its 2000 ms window has passed with its
        ' transponder in it.
        Threading.Thread.Sleep(2500) ' fin du délai du canal 1

        ' Canal 0: transponder 7 at 200 ms is within 2000 ms, so only "0/7" comes. Canal 1:
        ' transponder 8 at 500 ms is past 50 ms, so photocell "1/0" comes first, then "1/8".
        Assert.Equal({"0/7", "1/0", "1/8"}, Passages.Select(Function(Passage) Passage.Canal & "/" & Passage.Transpondeur))
    End Sub

    <Fact>
    Public Sub PortsImpossiblesAOuvrir_EtChronometreQuiNeRepondPas()
        ' A missing serial device and a TCP port with no listener both make OuvrirConnexion throw,
        ' the second with a SocketException.
        Assert.ThrowsAny(Of Exception)(Sub() Chronometre.OuvrirConnexion("/dev/chronometre-absent", Systeme.EnumProtocole.Texte))
        Assert.ThrowsAny(Of SocketException)(Sub() Chronometre.OuvrirConnexion("127.0.0.1", PortLibre(), Systeme.EnumProtocole.Texte, "", 0))
        Assert.Equal(Systeme.EnumConnexion.Deconnecte, Chronometre.Connexion)
        ' Each failed attempt still goes through ConnexionEnCours before Deconnecte.
        Assert.Equal("ConnexionEnCours Deconnecte ConnexionEnCours Deconnecte", String.Join(" ", Etats))

        ' Un appareil muet reçoit la demande d'état, depuis le port local demandé, et la connexion
        ' reste en cours.
        Dim Ecoute As New TcpListener(IPAddress.Loopback, 0)
        Ecoute.Start()
        Try
            Dim PortLocal As Integer = PortLibre()
            Chronometre.OuvrirConnexion("127.0.0.1", CType(Ecoute.LocalEndpoint, IPEndPoint).Port, Systeme.EnumProtocole.Texte, "", PortLocal)
            Using Client As TcpClient = Ecoute.AcceptTcpClient()
                ' The accepted client's remote port is the local port Systeme was told to use.
                Assert.Equal(PortLocal, CType(Client.Client.RemoteEndPoint, IPEndPoint).Port)
                ' The "?" line is the state request; with no answer, the connection stays
                ' ConnexionEnCours.
                Assert.Equal("?", New StreamReader(Client.GetStream()).ReadLine())
                Assert.Equal(Systeme.EnumConnexion.ConnexionEnCours, Chronometre.Connexion)
            End Using
        Finally
            Ecoute.Stop()
        End Try
    End Sub

End Class
