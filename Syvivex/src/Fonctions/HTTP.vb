#Region " Imports "

Imports System.Threading
Imports System.Net
Imports System.IO
Imports System.Text

#End Region

Namespace Fonctions
''' <summary>
''' Sends one HTTP request at a time, built from the fields that the Requete overloads set. Results
''' and progress arrive only through events. In asynchronous mode these events are raised on a
''' thread-pool thread, so Windows Forms handlers must marshal back to the UI thread.
''' </summary>
Public Class HTTP

#Region " Variables "

    Private _Url As String = ""
    Private _Methode As String = "GET"
    Private _Donnees As Byte() = Nothing
    Private _FichierReponse As String = Nothing
    Private _FichierDonnees As String = Nothing
    ''' <summary>
    ''' Passed to HttpWebRequest.Timeout, in milliseconds.
    ''' </summary>
    Private _TempsAttenteMax As Integer = 10000
    Private _EnteteAccept As String = ""
    Private _EnteteContentType As String = ""
    Private _EnteteAutorisation As String = ""
    ''' <summary>
    ''' The read/write buffer is allocated from this value when a transfer starts, so a change takes
    ''' effect on the next request.
    ''' </summary>
    Private _TailleBuffer As Integer = TAILLE_BUFFER
    Private _Asynchrone As Boolean = False
    ''' <summary>
    ''' Checked once per chunk, so a cancellation takes effect at the next chunk boundary and never
    ''' in the middle of a Write.
    ''' </summary>
    Private _AnnulerTransfert As Boolean = False
    Private _TransfertEnCours As Boolean = False
    ''' <summary>
    ''' Holds the last reported percentage, 0 to 100. It is compared against so that identical
    ''' values do not raise the event again.
    ''' </summary>
    Private _Progression As Integer = 0

#End Region

#Region " Evènements "

    ''' <summary>
    ''' Se produit lors de la progression du transfert d'un fichier.
    ''' </summary>
    Public Event ProgressionTransfert(ByVal Sender As Object, ByVal e As ProgressionEventArgs)

    ''' <summary>
    ''' Se produit lorsque le transfert est terminé.
    ''' </summary>
    Public Event TransfertTerminer(ByVal Sender As Object, ByVal e As ResultatEventArgs)

#End Region

#Region " Constantes "

    Private Const TAILLE_BUFFER As Integer = 1024

#End Region

#Region " Propriétés "

    ''' <summary>
    ''' Obtient ou définit le temps maximal de la requête (en millisecondes), la valeur par défaut est 10000 millisecondes (10 secondes).
    ''' </summary>
    Public Property TempsAttenteMax() As Integer
        Get
            Return _TempsAttenteMax
        End Get
        Set(ByVal Valeur As Integer)
            _TempsAttenteMax = Valeur
        End Set
    End Property

    ''' <summary>
    ''' Obtient ou définit la valeur de l'entête des données acceptées par la requête.
    ''' </summary>
    Public Property EnteteAccept() As String
        Get
            Return _EnteteAccept
        End Get
        Set(ByVal Valeur As String)
            _EnteteAccept = Valeur
        End Set
    End Property


    ''' <summary>
    ''' Obtient ou définit la valeur de l'entête des données envoyées.
    ''' </summary>
    Public Property EnteteContentType() As String
        Get
            Return _EnteteContentType
        End Get
        Set(ByVal Valeur As String)
            _EnteteContentType = Valeur
        End Set
    End Property

    ''' <summary>
    ''' Obtient ou définit l'entête autorisation du transfert pour le transfert.
    ''' </summary>
    Public Property EnteteAutorisation() As String
        Get
            Return _EnteteAutorisation
        End Get
        Set(ByVal Valeur As String)
            _EnteteAutorisation = Valeur
        End Set
    End Property

    ''' <summary>
    ''' Obtient ou définit la taille du buffer d'écriture/lecture, Minimum 256 octets.
    ''' </summary>
    Public Property TailleBuffer() As Integer
        Get
            Return _TailleBuffer
        End Get
        Set(ByVal Valeur As Integer)
            If Valeur >= 256 Then
                _TailleBuffer = Valeur
            Else
                _TailleBuffer = 256
            End If
        End Set
    End Property

    ''' <summary>
    ''' Obtient si un transfert est en cours.
    ''' </summary>
    Public ReadOnly Property TransfertEnCours() As Boolean
        Get
            Return _TransfertEnCours
        End Get
    End Property

    ''' <summary>
    ''' Définit l'état de la progression du transfert.
    ''' </summary>
    Private WriteOnly Property Progression() As Double
        Set(ByVal Valeur As Double)
            ' Valeur is a fraction from 0 to 1. It is rounded to one decimal before scaling, so
            ' only steps of 10 are reported: 0.437 gives 0.4, which gives 40.
            Dim Pourcentage As Integer = CInt(Math.Round(Valeur, 1) * 100I)

            ' The event fires only on a change. Because the field starts each request at 0, a 0%
            ' step is never reported.
            If _Progression <> Pourcentage Then
                _Progression = Pourcentage
                RaiseEvent ProgressionTransfert(Me, New ProgressionEventArgs(_Progression))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Obtient ou définit si le transfert doit être fait en mode asynchrone.
    ''' </summary>
    Public Property Asynchrone() As Boolean
        Get
            Return _Asynchrone
        End Get
        Set(ByVal Valeur As Boolean)
            _Asynchrone = Valeur
        End Set
    End Property

#End Region

#Region " Constructeurs "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initialise certains paramètres HTTP pour une requête.
    ''' </summary>
    ''' <param name="Asynchrone">Obtient ou définit si le transfert doit être fait en mode multitâche.</param>
    Public Sub New(ByVal Asynchrone As Boolean)
        Me.New()

        _Asynchrone = Asynchrone
    End Sub

#End Region

#Region " Fonctions "

    ''' <summary>
    ''' Exécute une requête de transfert sans spécifier de données.
    ''' </summary>
    ''' <param name="Methode">Méthode du protocole HTTP (GET, POST, PUT, DELETE, etc.)</param>
    ''' <param name="Url">Adresse du site internet à joindre.</param>
    Public Sub Requete(ByVal Methode As String, ByVal Url As String)
        ' Every overload resets all request fields, so nothing from a previous call carries into
        ' this one.
        _Methode = Methode
        _Url = Url
        _Donnees = Nothing
        _FichierReponse = Nothing
        _FichierDonnees = Nothing

        ExecuterRequete()
    End Sub

    ''' <summary>
    ''' Exécute une requête de transfert en spécifiant un tableau de données.
    ''' </summary>
    ''' <param name="Methode">Méthode du protocole HTTP (GET, POST, PUT, DELETE, etc.).</param>
    ''' <param name="Url">Adresse du site internet à joindre.</param>
    ''' <param name="Donnees">Données à envoyer.</param>
    Public Sub Requete(ByVal Methode As String, ByVal Url As String, ByVal Donnees As Byte())
        _Methode = Methode
        _Url = Url
        _Donnees = Donnees
        _FichierReponse = Nothing
        _FichierDonnees = Nothing

        ExecuterRequete()
    End Sub

    ''' <summary>
    ''' Exécute une requête de transfert.
    ''' </summary>
    ''' <param name="Methode">Méthode du protocole HTTP (GET, POST, PUT, DELETE, etc.)</param>
    ''' <param name="Url">Adresse du site internet à joindre.</param>
    ''' <param name="FichierReponse">Chemin du fichier à édité lors de la réponse du serveur.</param>
    Public Sub Requete(ByVal Methode As String, ByVal Url As String, ByVal FichierReponse As String)
        _Methode = Methode
        _Url = Url
        _Donnees = Nothing
        _FichierReponse = FichierReponse
        _FichierDonnees = Nothing

        ExecuterRequete()
    End Sub

    ''' <summary>
    ''' Exécute une requête de transfert en spécifiant un tableau de données.
    ''' </summary>
    ''' <param name="Methode">Méthode du protocole HTTP (GET, POST, PUT, DELETE, etc.).</param>
    ''' <param name="Url">Adresse du site internet à joindre.</param>
    ''' <param name="FichierReponse">Chemin du fichier à édité lors de la réponse du serveur.</param>
    ''' <param name="Donnees">Données à envoyer.</param>
    Public Sub Requete(ByVal Methode As String, ByVal Url As String, ByVal FichierReponse As String, ByVal Donnees As Byte())
        _Methode = Methode
        _Url = Url
        _Donnees = Donnees
        _FichierReponse = FichierReponse
        _FichierDonnees = Nothing

        ExecuterRequete()
    End Sub

    ''' <summary>
    ''' Exécute une requête de transfert avec un fichier d'envoie.
    ''' </summary>
    ''' <param name="Methode">Méthode du protocole HTTP (GET, POST, PUT, DELETE, etc.).</param>
    ''' <param name="Url">Adresse du site internet à joindre.</param>
    ''' <param name="FichierReponse">Chemin du fichier à édité lors de la réponse du serveur.</param>
    ''' <param name="FichierDonnees">Fichier à envoyer.</param>
    Public Sub Requete(ByVal Methode As String, ByVal Url As String, ByVal FichierReponse As String, ByVal FichierDonnees As String)
        _Methode = Methode
        _Url = Url
        _Donnees = Nothing
        _FichierReponse = FichierReponse
        _FichierDonnees = FichierDonnees

        ExecuterRequete()
    End Sub

    ''' <summary>
    ''' Exécute la requête de transfert.
    ''' </summary>
    Private Sub ExecuterRequete()
        ' Set before queuing, so TransfertEnCours is already True when Requete returns in
        ' asynchronous mode.
        _TransfertEnCours = True
        _AnnulerTransfert = False
        _Progression = 0

        If _Asynchrone Then
            ' WaitCallback binds to the ExecuterRequete(Object) overload; its state argument is
            ' unused.
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf ExecuterRequete))
        Else
            ExecuterRequete(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Exécute la requête de transfert.
    ''' </summary>
    ''' <param name="Parametre">Paramètre non utilisé dans le cadre de cette surcharge de fonction (Compatibilité avec WaitCallback).</param>
    Private Sub ExecuterRequete(ByVal Parametre As Object)
        Dim Buffer(_TailleBuffer - 1) As Byte
        Dim I As Integer
        Dim Lecture As Integer
        Dim TailleTransfert As Integer
        Dim HttpRequest As HttpWebRequest = Nothing
        Dim HttpResponse As HttpWebResponse = Nothing
        Dim FluxDonnees As Stream = Nothing
        Dim FluxReponse As Stream = Nothing
        Dim FichierDonnees As FileStream = Nothing
        Dim FichierReponse As FileStream = Nothing
        Dim Reponse As StringBuilder = Nothing
        ' One decoder for the whole body, so a UTF-8 character split across two reads stays whole.
        Dim Decodeur As Decoder = Encoding.UTF8.GetDecoder()
        Dim Caracteres(Encoding.UTF8.GetMaxCharCount(_TailleBuffer) - 1) As Char
        ' Created before the Try, so TransfertTerminer always receives a result carrying Url and
        ' Methode, even when the request fails early.
        Dim Resultat As New ResultatEventArgs(_Url, _Methode)

        Try
            ' The response file is created, truncating any existing file, before the request is
            ' built, even if the request later fails.
            If _FichierReponse IsNot Nothing Then
                ' Création du fichier de réponse 
                FichierReponse = New FileStream(_FichierReponse, FileMode.Create, FileAccess.Write, FileShare.Read)
            End If

            ' Création de la requête de transfert
            HttpRequest = CType(System.Net.WebRequest.Create(_Url), HttpWebRequest)
            HttpRequest.Timeout = _TempsAttenteMax
            HttpRequest.Accept = _EnteteAccept

            ' Spécifie l'en-tête d'autorisation au serveur
            If _EnteteAutorisation <> "" Then
                ' Uses the single "name: value" string form of Headers.Add.
                HttpRequest.Headers.Add("Authorization: " & _EnteteAutorisation)
            End If

            HttpRequest.Method = _Methode
            ' Only POST sends a body; for any other method, Donnees and FichierDonnees are
            ' ignored.
            If HttpRequest.Method = "POST" Then
                ' Spécifie les méta données envoyer au serveur
                HttpRequest.ContentType = _EnteteContentType

                ' Lecture des données à envoyer
                TailleTransfert = 0

                ' When no byte array is given, the file path is used. If both are Nothing, opening
                ' the FileStream throws, the exception is caught below, and the result carries no
                ' Code.
                If _Donnees IsNot Nothing Then
                    ' ContentLength must be set before GetRequestStream, and the bytes written
                    ' must then match it.
                    HttpRequest.ContentLength = _Donnees.Length

                    ' ## Sauvegarde vers le serveur ## 
                    ' Création du flux de données pour envoyer les données
                    FluxDonnees = HttpRequest.GetRequestStream()

                    I = 0
                    While I < _Donnees.Length
                        ' At most _TailleBuffer bytes are written per step: 2500 bytes with a 1024
                        ' buffer are sent as 1024, 1024, 452.
                        Lecture = Math.Min(_Donnees.Length - I, _TailleBuffer)

                        FluxDonnees.Write(_Donnees, I, Lecture)

                        I += Lecture
                        TailleTransfert += Lecture

                        ' Calcule la progression du transfert
                        Progression = TailleTransfert / _Donnees.Length

                        ' After a cancellation, fewer bytes than ContentLength have been written.
                        ' Closing the request stream then throws, the exception is caught below,
                        ' and no response is read.
                        If _AnnulerTransfert Then
                            Exit While
                        End If
                    End While
                Else
                    ' ## Sauvegarde vers le serveur ## 
                    ' Ouverture du fichier à envoyer
                    FichierDonnees = New FileStream(_FichierDonnees, FileMode.Open, FileAccess.Read, FileShare.Read)
                    HttpRequest.ContentLength = FichierDonnees.Length

                    ' Création du flux de données pour envoyer le fichier
                    FluxDonnees = HttpRequest.GetRequestStream()

                    Lecture = FichierDonnees.Read(Buffer, 0, Buffer.Length)
                    While Lecture <> 0

                        FluxDonnees.Write(Buffer, 0, Lecture)
                        TailleTransfert += Lecture

                        ' Calcule la progression du transfert
                        Progression = TailleTransfert / FichierDonnees.Length

                        If _AnnulerTransfert Then
                            Exit While
                        End If

                        Lecture = FichierDonnees.Read(Buffer, 0, Buffer.Length)
                    End While
                End If

                ' Ferme le flux de données
                If FluxDonnees IsNot Nothing Then
                    FluxDonnees.Close()
                End If
                ' Cleared so the Finally block does not close the stream a second time.
                FluxDonnees = Nothing
            End If

            ' Réponse du serveur
            If Not _AnnulerTransfert Then
                ' Récupère la réponse du serveur
                HttpResponse = ObtenirReponseServeur(HttpRequest)

                ' Nothing only when no response at all was received (timeout, DNS or connection
                ' failure). Code then stays Nothing.
                If HttpResponse IsNot Nothing Then
                    ' Le serveur a répondu 
                    Resultat.Code = HttpResponse.StatusCode

                    ' ContentLength is -1 when the server sends no length. That case is still
                    ' read; only an explicit 0 skips the body.
                    If HttpResponse.ContentLength <> 0 Then
                        ' Création du flux de réponse afin de les récupéré
                        FluxReponse = HttpResponse.GetResponseStream()

                        TailleTransfert = 0
                        ' ## Téléchargement depuis le serveur ## 
                        ' Lecture de la réponse du serveur 
                        Lecture = FluxReponse.Read(Buffer, 0, Buffer.Length)
                        ' Lecture is converted to Boolean: any nonzero count continues, and Read
                        ' returns 0 at the end of the stream.
                        While Lecture
                            If FichierReponse Is Nothing Then
                                ' Si aucun fichier, initialise la variable pour la lecture en mémoire 
                                If Reponse Is Nothing Then Reponse = New StringBuilder(Lecture)

                                Reponse.Append(Caracteres, 0, Decodeur.GetChars(Buffer, 0, Lecture, Caracteres, 0))
                            Else
                                ' Écrit la réponse dans le fichier 
                                FichierReponse.Write(Buffer, 0, Lecture)
                            End If

                            TailleTransfert += Lecture

                            ' Calcule la progression du transfert 
                            If HttpResponse.ContentLength > 0 Then
                                Progression = TailleTransfert / HttpResponse.ContentLength
                            End If
                            If _AnnulerTransfert Then
                                Exit While
                            End If

                            Lecture = FluxReponse.Read(Buffer, 0, Buffer.Length)
                        End While

                        ' A cancelled download leaves Reponse at its default "". When the body
                        ' went to a file, Reponse also stays "".
                        If Not _AnnulerTransfert Then
                            If Reponse IsNot Nothing Then
                                Resultat.Reponse = Reponse.ToString()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        Finally
            If FichierReponse IsNot Nothing Then
                FichierReponse.Close()
            End If
            FichierReponse = Nothing

            If FichierDonnees IsNot Nothing Then
                FichierDonnees.Close()
            End If
            FichierDonnees = Nothing

            If FluxDonnees IsNot Nothing Then
                FluxDonnees.Close()
            End If
            FluxDonnees = Nothing

            If FluxReponse IsNot Nothing Then
                FluxReponse.Close()
            End If
            FluxReponse = Nothing

            If HttpResponse IsNot Nothing Then
                ' Libère le serveur 
                HttpResponse.Close()
            End If
            HttpResponse = Nothing
        End Try

        ' Set after the Finally block, so all files and streams are closed before handlers run.
        ' Any exception was swallowed above, so this event always fires.
        Resultat.TransfertAnnule = _AnnulerTransfert
        ' TransfertEnCours is still True while handlers run.
        RaiseEvent TransfertTerminer(Me, Resultat)

        ' Transfert terminé
        _TransfertEnCours = False
    End Sub

    ''' <summary>
    ''' Obtient la réponse du serveur et vérifie sans aucune erreur ne se produit. 
    ''' Note: Dans le cas où le serveur envoierait un code d'erreur, ce dernier sera retourner dans l'objet HttpWebResponse.
    ''' </summary>
    ''' <param name="HttpRequest">Requête à soumise au serveur.</param>
    Private Function ObtenirReponseServeur(ByVal HttpRequest As HttpWebRequest) As HttpWebResponse
        Dim Reponse As HttpWebResponse = Nothing
        Try
            ' Obtient la réponse du serveur
            Reponse = CType(HttpRequest.GetResponse(), HttpWebResponse)
        Catch ex As WebException
            ' Gestion des exceptions dans le cas où le serveur réponde un code d'erreur
            If ex.Response IsNot Nothing Then
                ' Error statuses such as 404 or 500 come back as a normal response: Code is set
                ' and the body is read like any other.
                Reponse = CType(ex.Response, HttpWebResponse)
            End If
        Catch ex As Exception
            ' Erreur côté client
        End Try

        Return Reponse
    End Function

    ''' <summary>
    ''' Annul le transfert.
    ''' </summary>
    Public Sub AnnulerTransfert()
        ' Only raises a flag; the running loop stops at its next chunk.
        _AnnulerTransfert = True
    End Sub

#End Region

#Region " Classe "

    ''' <summary>
    ''' Représente la classe qui sera utilisé pour retourné le résultat du transfert.
    ''' </summary>
    Public Class ResultatEventArgs
        Inherits EventArgs

#Region " Variables "

        Public Url As String = ""
        Public Methode As String = ""
        ''' <summary>
        ''' Nothing when no response was received.
        ''' </summary>
        Public Code As Nullable(Of HttpStatusCode) = Nothing
        Public Reponse As String = ""
        Public TransfertAnnule As Boolean = False

#End Region

#Region " Constructeurs "

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initialise un nouveau résultat d'un transfert.
        ''' </summary>
        ''' <param name="Url">URL du transfert.</param>
        ''' <param name="Methode">Méthode du protocole HTTP utilisé.</param>
        Public Sub New(ByVal Url As String, ByVal Methode As String)
            Me.New()

            Me.Url = Url
            Me.Methode = Methode
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Classe servant à renvoyer la progression du transfert/téléchargement.
    ''' </summary>
    Public Class ProgressionEventArgs
        Inherits EventArgs

#Region " Variables "

        ''' <summary>
        ''' Ranges from 0 to 100, in steps of 10.
        ''' </summary>
        Private _Pourcentage As Integer

#End Region

#Region " Propriétés "

        Public ReadOnly Property Pourcentage() As Integer
            Get
                Return _Pourcentage
            End Get
        End Property

#End Region

#Region " Constructeur "

        Public Sub New(ByVal Pourcentage As Integer)
            _Pourcentage = Pourcentage
        End Sub

#End Region

    End Class

#End Region

End Class
End Namespace
