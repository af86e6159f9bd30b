' Caméra simulée : tient lieu de la caméra IP de CameraRecorder (API HTTP de type VAPIX, identifiants
' HTTP Basic). Elle écoute sur http://127.0.0.1:<port>/ et sert :
'   axis-cgi/mjpg/video.cgi  flux multipart/x-mixed-replace d'images JPEG générées (fps, compression,
'                            resolution) : une barre blanche parcourt la moitié haute, la moitié
'                            basse reste immobile ; chaque image porte l'horloge de la caméra dans
'                            un segment commentaire JPEG (UTC, "yyyy-MM-ddTHH:mm:ss.fffZ").
'   axis-cgi/param.cgi       action=list&group=... : lignes "root.nom=valeur" (adresse MAC).
'   axis-cgi/time.cgi        JSON setDateTime (qui décale l'horloge), objet "error" avec "code"
'                            et "message" pour une demande non valable.
'   axis-cgi/com/ptz.cgi     rpan, rtilt (relatifs), zoom, focus, iris, brightness, autofocus,
'                            autoiris : 204 ; luminosité, zoom, panoramique et inclinaison
'                            s'appliquent à l'image.
'   axis-cgi/opticssetup.cgi rzoom, rfocus, autofocus=perform : 204.
' Toute autre adresse : 404 ; identifiants faux : 401.
' Ligne de commande : CameraSimulee.exe <port> <utilisateur> [<mot de passe>]

Imports System.Collections.Specialized
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading

Module CameraSimulee

    Private Const LIMITE As String = "myboundary"
    Private Const FORMAT_DATE_HEURE As String = "yyyy-MM-dd\THH:mm:ss\Z"

    ''' <summary>Paramètres listés par param.cgi.</summary>
    Private ReadOnly PARAMETRES As New Dictionary(Of String, String) From {
        {"Network.eth0.MACAddress", "02:00:00:4C:A3:01"}}

    ''' <summary>Bornes des réglages de ptz.cgi.</summary>
    Private ReadOnly BORNES As New Dictionary(Of String, Integer()) From {
        {"pan", {-180, 180}}, {"tilt", {-180, 180}}, {"zoom", {1, 9999}},
        {"focus", {1, 9999}}, {"iris", {1, 9999}}, {"brightness", {1, 9999}}}

    ''' <summary>Réglages actuels (sous SyncLock _Reglages).</summary>
    Private ReadOnly _Reglages As New Dictionary(Of String, Integer) From {
        {"pan", 0}, {"tilt", 0}, {"zoom", 1}, {"focus", 5000}, {"iris", 5000}, {"brightness", 5000}}

    Private _Autorisation As String
    ''' <summary>Avance de l'horloge de la caméra sur celle du PC, fixée par setDateTime.</summary>
    Private _Decalage As TimeSpan = TimeSpan.Zero

    Sub Main(ByVal Arguments As String())
        _Autorisation = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(Arguments(1) & ":" & If(Arguments.Length > 2, Arguments(2), "")))

        Dim Ecoute As New HttpListener()
        Ecoute.Prefixes.Add("http://127.0.0.1:" & Arguments(0) & "/")
        Ecoute.Start()
        Console.WriteLine("Camera simulee sur http://127.0.0.1:" & Arguments(0) & "/")

        ' Une requête par thread : le flux vidéo dure tant que le client le lit.
        Do
            Dim Contexte As HttpListenerContext = Ecoute.GetContext()
            Dim Traitement As New Thread(Sub() Repondre(Contexte))
            Traitement.IsBackground = True
            Traitement.Start()
        Loop
    End Sub

    Private Sub Repondre(ByVal Contexte As HttpListenerContext)
        Try
            If Contexte.Request.Headers("Authorization") <> _Autorisation Then
                Contexte.Response.AddHeader("WWW-Authenticate", "Basic realm=""camera""")
                Ecrire(Contexte, 401, "")
            Else
                Servir(Contexte)
            End If
            Contexte.Response.Close()
        Catch ex As Exception
            ' Le client est parti pendant la réponse.
            Contexte.Response.Abort()
        End Try
    End Sub

    Private Sub Servir(ByVal Contexte As HttpListenerContext)
        Dim Requete As NameValueCollection = Contexte.Request.QueryString
        Select Case Contexte.Request.Url.AbsolutePath
            Case "/axis-cgi/mjpg/video.cgi"
                Filmer(Contexte)
            Case "/axis-cgi/param.cgi"
                Dim Groupe As String = If(Requete("group"), "")
                Dim Lignes = From Nom In PARAMETRES.Keys Where Nom.StartsWith(Groupe) Select "root." & Nom & "=" & PARAMETRES(Nom) & vbLf
                If Requete("action") = "list" AndAlso Lignes.Any() Then
                    Ecrire(Contexte, 200, String.Concat(Lignes))
                Else
                    Ecrire(Contexte, 400, "# Error: no parameter " & Groupe & vbLf)
                End If
            Case "/axis-cgi/time.cgi"
                Using Lecteur As New StreamReader(Contexte.Request.InputStream, Encoding.UTF8)
                    Ecrire(Contexte, 200, Horloge(Lecteur.ReadToEnd()))
                End Using
            Case "/axis-cgi/com/ptz.cgi"
                Ecrire(Contexte, Regler(Requete, {"zoom", "focus", "iris", "brightness", "rpan", "rtilt", "autofocus", "autoiris"}), "")
            Case "/axis-cgi/opticssetup.cgi"
                Ecrire(Contexte, Regler(Requete, {"rzoom", "rfocus", "autofocus"}), "")
            Case Else
                Ecrire(Contexte, 404, "")
        End Select
    End Sub

    Private Sub Ecrire(ByVal Contexte As HttpListenerContext, ByVal Code As Integer, ByVal Texte As String)
        Dim Octets As Byte() = Encoding.UTF8.GetBytes(Texte)
        Contexte.Response.StatusCode = Code
        Contexte.Response.ContentType = If(Texte.StartsWith("{"), "application/json", "text/plain")
        Contexte.Response.ContentLength64 = Octets.Length
        Contexte.Response.OutputStream.Write(Octets, 0, Octets.Length)
    End Sub

    ''' <summary>
    ''' Répond à une demande JSON de time.cgi.
    ''' </summary>
    Private Function Horloge(ByVal Demande As String) As String
        Dim Methode As String = Regex.Match(Demande, """method""\s*:\s*""([^""]*)""").Groups(1).Value
        Dim DateHeure As DateTime

        Select Case Methode
            Case "setDateTime"
                If Not DateTime.TryParseExact(Regex.Match(Demande, """dateTime""\s*:\s*""([^""]*)""").Groups(1).Value, FORMAT_DATE_HEURE,
                                              CultureInfo.InvariantCulture, DateTimeStyles.AssumeUniversal Or DateTimeStyles.AdjustToUniversal, DateHeure) Then
                    Return Erreur(Methode, "2104", "Invalid parameter value: dateTime")
                End If
                _Decalage = DateHeure - DateTime.UtcNow
                Return "{""apiVersion"": ""1.0"", ""method"": ""setDateTime"", ""data"": {}}"
            Case Else
                Return Erreur(Methode, "2102", "Method not supported")
        End Select
    End Function

    Private Function Erreur(ByVal Methode As String, ByVal Code As String, ByVal Message As String) As String
        Return "{""apiVersion"": ""1.0"", ""method"": """ & Methode & """, ""error"": {""code"": """ & Code & """, ""message"": """ & Message & """}}"
    End Function

    ''' <summary>
    ''' Applique les paramètres d'une commande de réglage : valeur absolue, ou relative pour un nom
    ''' commençant par r ; renvoie 204, ou 400 pour un paramètre inconnu ou non valable.
    ''' </summary>
    Private Function Regler(ByVal Requete As NameValueCollection, ByVal Permis As String()) As Integer
        SyncLock _Reglages
            For Each Nom As String In Requete.AllKeys
                Dim Reglage As String = If(Nom.StartsWith("r"), Nom.Substring(1), Nom)
                Dim Valeur As Integer

                If Array.IndexOf(Permis, Nom) = -1 Then Return 400
                If Nom.StartsWith("auto") Then
                    ' La mise au point et l'iris automatiques reviennent à mi-course.
                    Select Case Requete(Nom)
                        Case "on", "perform"
                            _Reglages(Nom.Substring(4)) = 5000
                        Case "off"
                        Case Else
                            Return 400
                    End Select
                ElseIf Integer.TryParse(Requete(Nom), NumberStyles.Integer, CultureInfo.InvariantCulture, Valeur) Then
                    If Reglage <> Nom Then Valeur += _Reglages(Reglage)
                    _Reglages(Reglage) = Math.Max(BORNES(Reglage)(0), Math.Min(BORNES(Reglage)(1), Valeur))
                Else
                    Return 400
                End If
            Next
        End SyncLock
        Return 204
    End Function

    ''' <summary>
    ''' Sert le flux Motion-JPEG jusqu'au départ du client.
    ''' </summary>
    Private Sub Filmer(ByVal Contexte As HttpListenerContext)
        Dim Requete As NameValueCollection = Contexte.Request.QueryString
        Dim ImagesSeconde As Integer = CInt(If(Requete("fps"), "10"))
        Dim Qualite As Long = 100 - CInt(If(Requete("compression"), "30"))
        Dim Dimensions As String() = If(Requete("resolution"), "640x480").Split("x"c)
        Dim Taille As New Size(CInt(Dimensions(0)), CInt(Dimensions(1)))
        Dim Flux As Stream = Contexte.Response.OutputStream
        Dim Chrono As Stopwatch = Stopwatch.StartNew()

        Contexte.Response.ContentType = "multipart/x-mixed-replace; boundary=" & LIMITE
        Contexte.Response.SendChunked = True

        ' Se termine par l'exception d'écriture quand le client ferme la connexion.
        For Numero As Integer = 0 To Integer.MaxValue
            Dim Image As Byte() = Photographier(Taille, Numero, Qualite)
            Dim Entete As Byte() = Encoding.ASCII.GetBytes("--" & LIMITE & vbCrLf & "Content-Type: image/jpeg" & vbCrLf &
                                                           "Content-Length: " & Image.Length & vbCrLf & vbCrLf)
            Flux.Write(Entete, 0, Entete.Length)
            Flux.Write(Image, 0, Image.Length)
            Flux.Write({13, 10}, 0, 2)
            Flux.Flush()

            Dim Attente As Long = (Numero + 1) * 1000L \ ImagesSeconde - Chrono.ElapsedMilliseconds
            If Attente > 0 Then Thread.Sleep(CInt(Attente))
        Next
    End Sub

    ''' <summary>
    ''' Génère l'image numéro Numero : fond gris selon la luminosité, scène agrandie par le zoom et
    ''' décalée par le panoramique et l'inclinaison ; une barre blanche d'un huitième de largeur
    ''' avance d'une largeur par image dans la moitié haute (aller-retour), un rectangle noir reste
    ''' immobile dans la moitié basse. L'horloge de la caméra est écrite dans un segment commentaire
    ''' placé juste après le marqueur de début d'image.
    ''' </summary>
    Private Function Photographier(ByVal Taille As Size, ByVal Numero As Integer, ByVal Qualite As Long) As Byte()
        Dim Horodatage As Byte() = Encoding.ASCII.GetBytes(DateTime.UtcNow.Add(_Decalage).ToString("yyyy-MM-dd\THH:mm:ss.fff\Z", CultureInfo.InvariantCulture))
        Dim Largeur As Single = Taille.Width, Hauteur As Single = Taille.Height
        Dim Position As Integer = Numero Mod 14
        If Position > 7 Then Position = 14 - Position

        Using Image As New Bitmap(Taille.Width, Taille.Height), Dessin As Graphics = Graphics.FromImage(Image), Jpeg As New MemoryStream()
            SyncLock _Reglages
                Dim Gris As Integer = _Reglages("brightness") * 255 \ 9999
                Dim Facteur As Single = 1 + 3 * (_Reglages("zoom") - 1) / 9998.0F
                Dessin.Clear(Color.FromArgb(Gris, Gris, Gris))
                Dessin.TranslateTransform(Largeur / 2, Hauteur / 2)
                Dessin.ScaleTransform(Facteur, Facteur)
                Dessin.TranslateTransform(-Largeur / 2 - _Reglages("pan") * Largeur / 360, -Hauteur / 2 + _Reglages("tilt") * Hauteur / 360)
            End SyncLock
            Dessin.FillRectangle(Brushes.White, Position * Largeur / 8, 0, Largeur / 8, Hauteur / 2)
            Dessin.FillRectangle(Brushes.Black, Largeur * 3 / 8, Hauteur * 5 / 8, Largeur / 4, Hauteur / 4)

            Dim Parametres As New EncoderParameters(1)
            Parametres.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, Qualite)
            Image.Save(Jpeg, ImageCodecInfo.GetImageEncoders().First(Function(Codec) Codec.MimeType = "image/jpeg"), Parametres)

            Dim Octets As Byte() = Jpeg.ToArray()
            Dim Resultat As New MemoryStream()
            Resultat.Write(Octets, 0, 2)
            Resultat.Write({&HFF, &HFE, CByte((Horodatage.Length + 2) >> 8), CByte((Horodatage.Length + 2) And &HFF)}, 0, 4)
            Resultat.Write(Horodatage, 0, Horodatage.Length)
            Resultat.Write(Octets, 2, Octets.Length - 2)
            Return Resultat.ToArray()
        End Using
    End Function

End Module
