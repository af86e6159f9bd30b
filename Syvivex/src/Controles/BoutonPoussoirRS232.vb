Namespace Controles
''' <summary>
''' Bouton poussoir branché sur un port série. En mode Test, le bouton relie la ligne d'émission à la
''' ligne de réception : un octet de test est envoyé à intervalle régulier et relu ; tant qu'il revient,
''' le bouton est appuyé, quand il ne revient plus, le bouton est relâché. La surveillance tourne sur
''' un thread de fond, donc BoutonAppuye, BoutonRelache et ConnexionChange peuvent arriver sur un autre
''' thread que celui de l'interface.
''' </summary>
Public Class BoutonPoussoirRS232

#Region " Variables "

    Private _Port As IO.Ports.SerialPort = Nothing
    Private _Surveillance As Threading.Thread = Nothing
    ''' <summary>
    ''' Signalé par FermerConnexion ; le thread de surveillance l'attend entre deux tests, il s'arrête
    ''' donc au plus un intervalle plus tard.
    ''' </summary>
    Private ReadOnly _Arret As New Threading.ManualResetEvent(False)
    Private _EstAppuye As Boolean = False

#End Region

#Region " Evènements "

    ''' <summary>
    ''' Se produit lorsque le port s'ouvre, se ferme ou ne peut pas être ouvert ou utilisé.
    ''' </summary>
    Public Event ConnexionChange(ByVal Sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Se produit une fois lorsque le bouton est appuyé.
    ''' </summary>
    Public Event BoutonAppuye(ByVal Sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Se produit une fois lorsque le bouton est relâché.
    ''' </summary>
    Public Event BoutonRelache(ByVal Sender As Object, ByVal e As EventArgs)

#End Region

#Region " Constantes "

    ''' <summary>
    ''' Façon de détecter le bouton : Test, l'octet envoyé revient par le bouton.
    ''' </summary>
    Public Enum EnumMode
        Test
    End Enum

    Private Const OCTET_TEST As Byte = &H55
    ''' <summary>
    ''' Pause entre deux tests, en millisecondes.
    ''' </summary>
    Private Const INTERVALLE_TEST As Integer = 50
    ''' <summary>
    ''' Temps laissé à l'octet pour revenir, en millisecondes ; au-delà, le bouton est relâché.
    ''' </summary>
    Private Const DELAI_RETOUR As Integer = 100
    ''' <summary>
    ''' Pause entre deux regards sur le port pendant l'attente du retour, en millisecondes.
    ''' </summary>
    Private Const ATTENTE_RETOUR As Integer = 5

#End Region

#Region " Propriétés "

    ''' <summary>
    ''' Obtient une valeur indiquant si le port série est ouvert.
    ''' </summary>
    Public ReadOnly Property EstConnecte() As Boolean
        Get
            Return _Port IsNot Nothing AndAlso _Port.IsOpen
        End Get
    End Property

#End Region

#Region " Méthodes "

    ''' <summary>
    ''' Ouvre le port série et démarre la surveillance du bouton. Une connexion déjà ouverte est
    ''' d'abord fermée. Si le port ne peut pas être ouvert, ConnexionChange se produit puis l'exception
    ''' est relancée pour l'appelant.
    ''' </summary>
    Public Sub OuvrirConnexion(ByVal PortSerie As String, ByVal Mode As EnumMode)
        FermerConnexion()

        _Port = New IO.Ports.SerialPort(PortSerie)
        _Port.ReadTimeout = DELAI_RETOUR
        ' Un port qui n'accepte plus l'octet de test est traité comme un port en panne.
        _Port.WriteTimeout = DELAI_RETOUR
        Try
            _Port.Open()
        Catch
            _Port.Dispose()
            _Port = Nothing
            RaiseEvent ConnexionChange(Me, EventArgs.Empty)
            Throw
        End Try

        _EstAppuye = False
        _Arret.Reset()
        _Surveillance = New Threading.Thread(AddressOf Surveiller)
        _Surveillance.IsBackground = True
        _Surveillance.Start()

        RaiseEvent ConnexionChange(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Arrête la surveillance et ferme le port. ConnexionChange se produit si le port était encore
    ''' ouvert. Sans connexion, ne fait rien.
    ''' </summary>
    Public Sub FermerConnexion()
        If _Port Is Nothing Then Return

        _Arret.Set()
        _Surveillance.Join()

        Dim EtaitConnecte As Boolean = _Port.IsOpen
        _Port.Close()
        _Port = Nothing
        If EtaitConnecte Then RaiseEvent ConnexionChange(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Thread de surveillance : envoie l'octet de test, attend son retour au plus DELAI_RETOUR ms et
    ''' signale chaque changement d'état du bouton une seule fois. Une erreur du port ferme la
    ''' connexion et se signale par ConnexionChange.
    ''' </summary>
    Private Sub Surveiller()
        Try
            Do
                _Port.Write(New Byte() {OCTET_TEST}, 0, 1)
                ' Le retour est attendu sans lecture bloquante, qui sous Mono empêche le processus
                ' de se terminer (End) ; l'octet n'est lu qu'une fois arrivé.
                Dim Attente As Stopwatch = Stopwatch.StartNew()
                While _Port.BytesToRead = 0 AndAlso Attente.ElapsedMilliseconds < DELAI_RETOUR
                    Threading.Thread.Sleep(ATTENTE_RETOUR)
                End While
                ' Un octet en retard d'un test précédent compte aussi : la boucle était fermée.
                Dim Appuye As Boolean = _Port.BytesToRead > 0 AndAlso _Port.ReadByte() = OCTET_TEST

                If Appuye <> _EstAppuye Then
                    _EstAppuye = Appuye
                    If Appuye Then
                        RaiseEvent BoutonAppuye(Me, EventArgs.Empty)
                    Else
                        RaiseEvent BoutonRelache(Me, EventArgs.Empty)
                    End If
                End If
            Loop Until _Arret.WaitOne(INTERVALLE_TEST)
        Catch ex As Exception
            ' Le port a disparu ou refuse l'écriture : la connexion est perdue.
            _Port.Close()
            RaiseEvent ConnexionChange(Me, EventArgs.Empty)
        End Try
    End Sub

#End Region

End Class
End Namespace
