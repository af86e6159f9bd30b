Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Syvivex.Fonctions

Namespace Controles
''' <summary>
''' Zone de saisie d'un temps écoulé, affiché par Conversion.TimeSpanToString suivant Format
''' (ex. " hhh : mm : ss . fff", les heures comptées au-delà de 24). Avec AutoriserValeurNegatif,
''' le texte commence par la place du signe (" " ou "-"), que les touches "-" et "+" changent.
''' </summary>
Public Class TimeSpanControl
    Inherits ZoneSaisie

    Private _Value As TimeSpan = TimeSpan.Zero
    Private _Format As String = "hh : mm : ss . fff"
    Private _AutoriserValeurNegatif As Boolean = False

    Public Sub New()
        Afficher()
    End Sub

    Public Property Value As TimeSpan
        Get
            Return _Value
        End Get
        Set(value As TimeSpan)
            _Value = value
            Afficher()
        End Set
    End Property

    ''' <summary>Format de Conversion.TimeSpanToString : h, m, s, f et des séparateurs.</summary>
    Public Property Format As String
        Get
            Return _Format
        End Get
        Set(value As String)
            _Format = value
            Afficher()
        End Set
    End Property

    ''' <summary>Permet un temps négatif (avant le point de synchronisation).</summary>
    Public Property AutoriserValeurNegatif As Boolean
        Get
            Return _AutoriserValeurNegatif
        End Get
        Set(value As Boolean)
            _AutoriserValeurNegatif = value
            Afficher()
        End Set
    End Property

    Protected Overrides Sub Afficher()
        If _AutoriserValeurNegatif Then
            Text = If(_Value < TimeSpan.Zero, "-", " ") & Conversion.TimeSpanToString(_Value.Duration(), _Format)
        Else
            Text = Conversion.TimeSpanToString(_Value, _Format)
        End If
    End Sub

    ''' <summary>
    ''' Les nombres du texte correspondent, dans l'ordre, aux champs h, m, s et f du format. Des
    ''' minutes ou secondes au-delà de 59, ou un nombre de champs différent, sont refusés.
    ''' </summary>
    Protected Overrides Function Lire() As Boolean
        Dim Nombres As MatchCollection = Regex.Matches(Text, "\d+")
        Dim Champs As MatchCollection = Regex.Matches(_Format, "h+|m+|s+|f+")
        If Nombres.Count <> Champs.Count Then Return False

        Dim Ticks As Long = 0
        For Index As Integer = 0 To Champs.Count - 1
            Dim Chiffres As String = Nombres(Index).Value
            Dim Unite As Long
            Dim Maximum As Long = Long.MaxValue
            Select Case Champs(Index).Value(0)
                Case "h"c
                    Unite = TimeSpan.TicksPerHour
                Case "m"c
                    Unite = TimeSpan.TicksPerMinute
                    Maximum = 59
                Case "s"c
                    Unite = TimeSpan.TicksPerSecond
                    Maximum = 59
                Case Else
                    ' Fractions : "250" sur 3 chiffres vaut 250 ms.
                    Unite = TimeSpan.TicksPerSecond \ CLng(10 ^ Chiffres.Length)
            End Select
            If CLng(Chiffres) > Maximum Then Return False
            Ticks += CLng(Chiffres) * Unite
        Next

        If _AutoriserValeurNegatif AndAlso Text.StartsWith("-") Then Ticks = -Ticks
        Value = New TimeSpan(Ticks)
        Return True
    End Function

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        If _AutoriserValeurNegatif AndAlso (e.KeyChar = "-"c OrElse e.KeyChar = "+"c) Then
            [Select](0, 1)
            SelectedText = If(e.KeyChar = "-"c, "-", " ")
            e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub

End Class
End Namespace
