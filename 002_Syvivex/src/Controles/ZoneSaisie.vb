Imports System.Windows.Forms

Namespace Controles
''' <summary>
''' Zone de texte à gabarit fixe, base de DateTimeControl et TimeSpanControl. L'utilisateur tape
''' des chiffres par-dessus ceux du texte (les séparateurs restent en place). Le texte est relu
''' dans la valeur sur Entrée, avant que les gestionnaires KeyDown du formulaire ne lisent la
''' valeur, et en quittant la zone ; un texte invalide laisse la valeur précédente, réaffichée.
''' </summary>
Public MustInherit Class ZoneSaisie
    Inherits TextBox

    ''' <summary>
    ''' Avec True, les flèches haut et bas augmentent ou diminuent de 1 le nombre sous le curseur ;
    ''' avec False, elles gardent leur effet ordinaire.
    ''' </summary>
    Public Property InterceptArrowKeys As Boolean

    ''' <summary>Rend réglable depuis le concepteur le double tampon de Control (Protected).</summary>
    Public Shadows Property DoubleBuffered As Boolean
        Get
            Return MyBase.DoubleBuffered
        End Get
        Set(value As Boolean)
            MyBase.DoubleBuffered = value
        End Set
    End Property

    Public Sub New()
        ' Coller ou couper déferait le gabarit du texte.
        ShortcutsEnabled = False
    End Sub

    ''' <summary>Écrit la valeur dans le texte, suivant le format.</summary>
    Protected MustOverride Sub Afficher()

    ''' <summary>Lit le texte dans la valeur ; False si le texte ne donne pas une valeur valide.</summary>
    Protected MustOverride Function Lire() As Boolean

    Private Sub Valider()
        If Not Lire() Then Afficher()
    End Sub

    ''' <summary>
    ''' Un chiffre remplace le premier chiffre du texte à partir du curseur ; tout autre caractère
    ''' est ignoré (Retour arrière recule seulement le curseur).
    ''' </summary>
    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If e.Handled Then Return
        e.Handled = True

        If Char.IsDigit(e.KeyChar) Then
            Dim Position As Integer = SelectionStart
            While Position < TextLength AndAlso Not Char.IsDigit(Text(Position))
                Position += 1
            End While
            If Position < TextLength Then
                [Select](Position, 1)
                SelectedText = e.KeyChar
            End If
        ElseIf e.KeyChar = ControlChars.Back AndAlso SelectionStart > 0 Then
            [Select](SelectionStart - 1, 0)
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter
                Valider()
            Case Keys.Delete
                ' Suppr enlèverait des caractères du gabarit.
                e.Handled = True
            Case Keys.Up, Keys.Down
                If InterceptArrowKeys Then
                    Incrementer(If(e.KeyCode = Keys.Up, 1, -1))
                    e.Handled = True
                End If
        End Select
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        Valider()
        MyBase.OnLeave(e)
    End Sub

    ''' <summary>
    ''' Ajoute Pas au nombre sous le curseur, sur le même nombre de chiffres, puis relit le texte :
    ''' un résultat hors plage (ex. 60 minutes) rend la valeur précédente.
    ''' </summary>
    Private Sub Incrementer(Pas As Integer)
        Dim Curseur As Integer = SelectionStart
        Dim Debut As Integer = Curseur
        Dim Fin As Integer = Curseur
        While Debut > 0 AndAlso Char.IsDigit(Text(Debut - 1))
            Debut -= 1
        End While
        While Fin < TextLength AndAlso Char.IsDigit(Text(Fin))
            Fin += 1
        End While

        If Fin > Debut Then
            Dim Nombre As Long = CLng(Text.Substring(Debut, Fin - Debut)) + Pas
            If Nombre >= 0 Then
                [Select](Debut, Fin - Debut)
                SelectedText = Nombre.ToString(New String("0"c, Fin - Debut))
                Valider()
                [Select](Curseur, 0)
            End If
        End If
    End Sub

End Class
End Namespace
