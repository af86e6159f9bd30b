Imports System.Reflection
Imports System.Runtime.ExceptionServices

''' <summary>
''' Outils des tests de fenêtres : la fenêtre principale par défaut (My.Forms), les dialogues
''' modaux auxquels un minuteur répond pendant leur boucle de messages, et le clavier.
''' </summary>
Public Module Fenetres

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_CHAR As Integer = &H102
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_LBUTTONUP As Integer = &H202

    Private ReadOnly _WndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)

    ''' <summary>La fenêtre principale par défaut, créée au premier appel comme au démarrage.</summary>
    Public ReadOnly Property Principale As FormMain
        Get
            Return Global.CameraRecorder.My.MyProject.Forms.FormMain
        End Get
    End Property

    ''' <summary>
    ''' Libère la fenêtre principale par défaut et ses compagnes, puis efface Settings.xml et
    ''' ColumnsTemplate.xml, qu'elle lit à son ouverture.
    ''' </summary>
    Public Sub LibererPrincipale()
        With Global.CameraRecorder.My.MyProject.Forms
            If .m_FormMain IsNot Nothing Then
                .m_FormMain.FichierCamera.Fermer()
                .m_FormMain.Dispose()
            End If
            .FormMain = Nothing
            .FormAPropos = Nothing
            .FormCameraControle = Nothing
        End With
        For Each Nom As String In {"Settings.xml", "ColumnsTemplate.xml"}
            IO.File.Delete(IO.Path.Combine(Fonctions.Fichier.ObtenirRepertoireData(), Nom))
        Next
    End Sub

    ''' <summary>Traite les messages de la fenêtre jusqu'à ce que la condition soit vraie.</summary>
    Public Function Pomper(Condition As Func(Of Boolean), Optional Delai As Integer = 15000) As Boolean
        Return Attendre(Function()
                            Application.DoEvents()
                            Return Condition()
                        End Function, Delai)
    End Function

    ''' <summary>
    ''' Lance Ouvrir, qui affiche un dialogue modal de type T, et lui fait jouer Repondre dès qu'il
    ''' est visible (la réponse ferme le dialogue, par OK ou Annuler par exemple). Une erreur de la
    ''' réponse ferme le dialogue et est relancée ici.
    ''' </summary>
    Public Sub Dialoguer(Of T As Form)(Ouvrir As Action, Repondre As Action(Of T))
        Dialoguer(Ouvrir, Function(Dialogue) TypeOf Dialogue Is T, Sub(Dialogue) Repondre(CType(Dialogue, T)))
    End Sub

    ''' <summary>
    ''' Lance Ouvrir, qui affiche une boîte de message, y clique le bouton de ce texte ("Yes",
    ''' "OK"...) et retourne le message qu'elle montrait.
    ''' </summary>
    Public Function RepondreMessage(Ouvrir As Action, Bouton As String) As String
        Dim Texte As String = Nothing
        Dialoguer(Ouvrir, Function(Dialogue) Dialogue.GetType().Name = "MessageBoxForm",
                  Sub(Dialogue)
                      Texte = CStr(Dialogue.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialogue))
                      Dialogue.Controls.OfType(Of Button)().Single(Function(b) b.Text = Bouton).PerformClick()
                  End Sub)
        Return Texte
    End Function

    Private Sub Dialoguer(Ouvrir As Action, EstLeDialogue As Func(Of Form, Boolean), Repondre As Action(Of Form))
        Dim Erreur As Exception = Nothing
        Dim Repondu As Boolean = False
        Using Minuteur As New Timer With {.Interval = 50}
            AddHandler Minuteur.Tick,
                Sub()
                    Dim Dialogue As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso EstLeDialogue(f))
                    If Dialogue Is Nothing Then Return
                    Minuteur.Stop()
                    Repondu = True
                    Try
                        Repondre(Dialogue)
                    Catch ex As Exception
                        Erreur = ex
                        Dialogue.DialogResult = DialogResult.Abort
                    End Try
                End Sub
            Minuteur.Start()
            Ouvrir()
        End Using
        If Erreur IsNot Nothing Then ExceptionDispatchInfo.Capture(Erreur).Throw()
        Assert.True(Repondu, "Aucun dialogue n'a été affiché.")
    End Sub

    ''' <summary>
    ''' Envoie à la zone de saisie, comme le clavier, les caractères de Texte tapés depuis son début
    ''' puis Entrée.
    ''' </summary>
    Public Sub Taper(Zone As TextBox, Texte As String)
        Zone.Focus()
        Zone.Select(0, 0)
        For Each Caractere As Char In Texte
            Envoyer(Zone, WM_CHAR, AscW(Caractere), 0)
        Next
        Envoyer(Zone, WM_KEYDOWN, Keys.Enter, 0)
    End Sub

    ''' <summary>Un clic gauche de la souris au point donné de la commande.</summary>
    Public Sub Cliquer(Commande As Control, Point As Point)
        Dim Position As Integer = (Point.Y << 16) Or Point.X
        Envoyer(Commande, WM_LBUTTONDOWN, 1, Position)
        Envoyer(Commande, WM_LBUTTONUP, 0, Position)
    End Sub

    Private Sub Envoyer(Commande As Control, Code As Integer, WParam As Integer, LParam As Integer)
        _WndProc.Invoke(Commande, New Object() {Message.Create(Commande.Handle, Code, New IntPtr(WParam), New IntPtr(LParam))})
    End Sub

End Module
