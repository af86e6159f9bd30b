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
    ''' Option du concepteur ; le programme la laisse à False : les flèches gardent leur effet
    ''' ordinaire.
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
        End Select
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        Valider()
        MyBase.OnLeave(e)
    End Sub

End Class
End Namespace
