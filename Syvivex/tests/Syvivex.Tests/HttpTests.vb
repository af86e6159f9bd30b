Imports System.Net
Imports Syvivex.Fonctions

''' <summary>
''' Requêtes de Fonctions.HTTP vers un serveur HttpListener local (127.0.0.1, port libre).
''' </summary>
Public Class HttpTests

    ''' <summary>
    ''' Démarre un serveur HTTP local : chaque requête reçue est passée à Repondre, puis sa réponse
    ''' est fermée. Le serveur s'arrête par Close.
    ''' </summary>
    Private Function DemarrerServeur(Repondre As Action(Of HttpListenerContext)) As HttpListener
        Dim Serveur As New HttpListener()
        Serveur.Prefixes.Add("http://127.0.0.1:" & PortLibre() & "/")
        Serveur.Start()
        Dim Boucle As New Threading.Thread(
            Sub()
                Try
                    While Serveur.IsListening
                        Dim Contexte As HttpListenerContext = Serveur.GetContext()
                        Repondre(Contexte)
                        Contexte.Response.Close()
                    End While
                Catch ex As Exception
                End Try
            End Sub)
        Boucle.IsBackground = True
        Boucle.Start()
        Return Serveur
    End Function

    ''' <summary>Écrit un corps de réponse texte (UTF-8) avec son code et sa longueur.</summary>
    Private Sub Ecrire(Contexte As HttpListenerContext, Code As Integer, Texte As String)
        Dim Octets As Byte() = Text.Encoding.UTF8.GetBytes(Texte)
        Contexte.Response.StatusCode = Code
        Contexte.Response.ContentLength64 = Octets.Length
        Contexte.Response.OutputStream.Write(Octets, 0, Octets.Length)
    End Sub

    <Fact>
    Public Sub Get_LitLeCorpsEnMemoireOuDansUnFichier_AvantLeRetourEnModeSynchrone()
        ' Plus long que le tampon de 1024 octets : la réponse arrive en plusieurs morceaux, et le é
        ' (deux octets) tombe à cheval sur la limite du premier.
        Dim Corps As String = String.Concat(Enumerable.Repeat("Image 0123456789;", 200)).Insert(1023, "é")
        Dim Serveur As HttpListener = DemarrerServeur(Sub(Contexte) Ecrire(Contexte, 200, Corps))
        Dim Fichier As String = IO.Path.GetTempFileName()
        Try
            Dim Requete As New HTTP()
            Dim Resultat As HTTP.ResultatEventArgs = Nothing
            Dim Fil As Integer = 0
            AddHandler Requete.TransfertTerminer, Sub(Sender, e)
                                                      Resultat = e
                                                      Fil = Threading.Thread.CurrentThread.ManagedThreadId
                                                  End Sub

            Requete.Requete("GET", Serveur.Prefixes(0) & "texte")
            ' Mode synchrone : le résultat est arrivé, sur ce fil, avant le retour de Requete.
            Assert.Equal(Threading.Thread.CurrentThread.ManagedThreadId, Fil)
            Assert.Equal(HttpStatusCode.OK, Resultat.Code)
            Assert.Equal(Corps, Resultat.Reponse)
            Assert.Equal(Serveur.Prefixes(0) & "texte", Resultat.Url)
            Assert.Equal("GET", Resultat.Methode)
            Assert.False(Requete.TransfertEnCours)

            ' Avec un fichier de réponse, le corps va dans le fichier et Reponse reste vide.
            Requete.Requete("GET", Serveur.Prefixes(0) & "texte", Fichier)
            Assert.Equal(HttpStatusCode.OK, Resultat.Code)
            Assert.Equal("", Resultat.Reponse)
            Assert.Equal(Corps, IO.File.ReadAllText(Fichier))
        Finally
            Serveur.Close()
            IO.File.Delete(Fichier)
        End Try
    End Sub

    <Fact>
    Public Sub Post_EnvoieOctetsOuFichierAvecProgressionParPasDe10()
        Dim Recu As Byte() = Nothing
        Dim Methode As String = ""
        Dim TypeContenu As String = ""
        Dim Serveur As HttpListener = DemarrerServeur(
            Sub(Contexte)
                Methode = Contexte.Request.HttpMethod
                TypeContenu = Contexte.Request.ContentType
                Using Flux As New IO.MemoryStream()
                    Contexte.Request.InputStream.CopyTo(Flux)
                    Recu = Flux.ToArray()
                End Using
                Ecrire(Contexte, 200, "recu")
            End Sub)
        Dim FichierDonnees As String = IO.Path.GetTempFileName()
        Dim FichierReponse As String = IO.Path.GetTempFileName()
        Try
            Dim Requete As New HTTP()
            Dim Etapes As New List(Of Integer)
            Dim Resultat As HTTP.ResultatEventArgs = Nothing
            AddHandler Requete.ProgressionTransfert, Sub(Sender, e) Etapes.Add(e.Pourcentage)
            AddHandler Requete.TransfertTerminer, Sub(Sender, e) Resultat = e
            Requete.EnteteContentType = "application/octet-stream"

            ' 2500 octets par tampons de 1024 : 1024, 2048 puis 2500 octets envoyés, soit 40, 80, 100 %.
            Dim Donnees As Byte() = Enumerable.Range(0, 2500).Select(Function(I) CByte(I Mod 251)).ToArray()
            Requete.Requete("POST", Serveur.Prefixes(0), Donnees)
            Assert.Equal(Donnees, Recu)
            Assert.Equal("application/octet-stream", TypeContenu)
            Assert.Equal(New Integer() {40, 80, 100}, Etapes)
            Assert.Equal("recu", Resultat.Reponse)

            ' Un fichier de 3000 octets : 30, 70, 100 % ; la réponse va dans son fichier.
            Etapes.Clear()
            Dim Contenu As Byte() = Enumerable.Range(0, 3000).Select(Function(I) CByte(I Mod 7)).ToArray()
            IO.File.WriteAllBytes(FichierDonnees, Contenu)
            Requete.Requete("POST", Serveur.Prefixes(0), FichierReponse, FichierDonnees)
            Assert.Equal(Contenu, Recu)
            Assert.Equal(New Integer() {30, 70, 100}, Etapes)
            Assert.Equal("recu", IO.File.ReadAllText(FichierReponse))

            ' Seul POST envoie un corps : les données d'un DELETE sont ignorées.
            Requete.Requete("DELETE", Serveur.Prefixes(0), Donnees)
            Assert.Equal("DELETE", Methode)
            Assert.Empty(Recu)
        Finally
            Serveur.Close()
            IO.File.Delete(FichierDonnees)
            IO.File.Delete(FichierReponse)
        End Try
    End Sub

    <Fact>
    Public Sub Erreur_LeCodeEtLeCorpsRestent_AdresseMorteSansCode()
        Dim Serveur As HttpListener = DemarrerServeur(Sub(Contexte) Ecrire(Contexte, 404, "Page introuvable"))
        Dim Fichier As String = IO.Path.GetTempFileName()
        Try
            Dim Requete As New HTTP()
            Dim Resultat As HTTP.ResultatEventArgs = Nothing
            AddHandler Requete.TransfertTerminer, Sub(Sender, e) Resultat = e

            Requete.Requete("GET", Serveur.Prefixes(0) & "absent")
            Assert.Equal(HttpStatusCode.NotFound, Resultat.Code)
            Assert.Equal("Page introuvable", Resultat.Reponse)

            ' Personne n'écoute : aucun code, aucune réponse, mais le fichier de réponse a été vidé.
            IO.File.WriteAllText(Fichier, "ancien contenu")
            Requete.Requete("GET", "http://127.0.0.1:" & PortLibre() & "/", Fichier)
            Assert.Null(Resultat.Code)
            Assert.Equal("", Resultat.Reponse)
            Assert.False(Resultat.TransfertAnnule)
            Assert.Equal(0, New IO.FileInfo(Fichier).Length)
        Finally
            Serveur.Close()
            IO.File.Delete(Fichier)
        End Try
    End Sub

    <Fact>
    Public Sub Annuler_ArreteLeTelechargementEtLEnvoi()
        Dim Serveur As HttpListener = DemarrerServeur(
            Sub(Contexte)
                If Contexte.Request.HttpMethod = "GET" Then Ecrire(Contexte, 200, New String("a"c, 5000))
            End Sub)
        Try
            ' Annulé au premier pas de progression du téléchargement : le code est là, pas le corps.
            Dim Telechargement As New HTTP()
            Dim Resultat As HTTP.ResultatEventArgs = Nothing
            Dim Annuler As Boolean = True
            AddHandler Telechargement.ProgressionTransfert, Sub(Sender, e) If Annuler Then Telechargement.AnnulerTransfert()
            AddHandler Telechargement.TransfertTerminer, Sub(Sender, e) Resultat = e
            Telechargement.Requete("GET", Serveur.Prefixes(0))
            Assert.True(Resultat.TransfertAnnule)
            Assert.Equal(HttpStatusCode.OK, Resultat.Code)
            Assert.Equal("", Resultat.Reponse)
            ' La requête suivante du même client va jusqu'au bout.
            Annuler = False
            Telechargement.Requete("GET", Serveur.Prefixes(0))
            Assert.False(Resultat.TransfertAnnule)
            Assert.Equal(5000, Resultat.Reponse.Length)

            ' Annulé au premier pas de l'envoi : aucune réponse n'est lue.
            Dim Envoi As New HTTP()
            Resultat = Nothing
            AddHandler Envoi.ProgressionTransfert, Sub(Sender, e) Envoi.AnnulerTransfert()
            AddHandler Envoi.TransfertTerminer, Sub(Sender, e) Resultat = e
            Envoi.Requete("POST", Serveur.Prefixes(0), New Byte(4999) {})
            Assert.True(Resultat.TransfertAnnule)
            Assert.Null(Resultat.Code)
        Finally
            Serveur.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Asynchrone_RequeteRendLaMainEtLeResultatArriveSurUnAutreFil()
        Dim Liberer As New Threading.ManualResetEvent(False)
        Dim Serveur As HttpListener = DemarrerServeur(
            Sub(Contexte)
                Liberer.WaitOne(10000)
                Ecrire(Contexte, 200, "fini")
            End Sub)
        Try
            Dim Requete As New HTTP(True)
            Dim Resultat As HTTP.ResultatEventArgs = Nothing
            Dim Fil As Integer = 0
            Dim EnCoursPendantLEvenement As Boolean = False
            AddHandler Requete.TransfertTerminer, Sub(Sender, e)
                                                      Fil = Threading.Thread.CurrentThread.ManagedThreadId
                                                      EnCoursPendantLEvenement = Requete.TransfertEnCours
                                                      Resultat = e
                                                  End Sub

            ' Le serveur retient sa réponse : Requete rend la main avec un transfert en cours.
            Requete.Requete("GET", Serveur.Prefixes(0))
            Assert.True(Requete.TransfertEnCours)
            Assert.Null(Resultat)

            Liberer.Set()
            Assert.True(Attendre(Function() Resultat IsNot Nothing AndAlso Not Requete.TransfertEnCours, 10000))
            Assert.Equal("fini", Resultat.Reponse)
            Assert.NotEqual(Threading.Thread.CurrentThread.ManagedThreadId, Fil)
            Assert.True(EnCoursPendantLEvenement)
        Finally
            Liberer.Set()
            Serveur.Close()
        End Try
    End Sub

End Class
