Namespace Fonctions
Public Class Conversion

    ''' <summary>
    ''' Convertit un temps en texte. Les heures sont le nombre total d'heures (au-delà de 24 h),
    ''' sur autant de chiffres que de "h" dans le format (au moins). "m", "s" et "f" donnent les
    ''' minutes, les secondes et les fractions de seconde ; tout autre caractère est recopié. Un
    ''' temps négatif commence par "-".
    ''' </summary>
    ''' <param name="Temps">Temps à convertir.</param>
    ''' <param name="Format">Format, ex. : "hh:mm:ss.fff".</param>
    Public Shared Function TimeSpanToString(ByVal Temps As TimeSpan, ByVal Format As String) As String
        Dim Texte As New System.Text.StringBuilder
        Dim Duree As TimeSpan = Temps.Duration()
        Dim Index As Integer = 0

        If Temps < TimeSpan.Zero Then Texte.Append("-"c)

        While Index < Format.Length
            Dim Caractere As Char = Format(Index)
            Dim Longueur As Integer = 1
            While Index + Longueur < Format.Length AndAlso Format(Index + Longueur) = Caractere
                Longueur += 1
            End While

            Select Case Caractere
                Case "h"c
                    Texte.Append(CLng(Math.Floor(Duree.TotalHours)).ToString(New String("0"c, Longueur)))
                Case "m"c
                    Texte.Append(Duree.Minutes.ToString(New String("0"c, Longueur)))
                Case "s"c
                    Texte.Append(Duree.Seconds.ToString(New String("0"c, Longueur)))
                Case "f"c
                    Texte.Append((Duree.Ticks Mod TimeSpan.TicksPerSecond).ToString("0000000").Substring(0, Math.Min(Longueur, 7)))
                Case Else
                    Texte.Append(Caractere, Longueur)
            End Select

            Index += Longueur
        End While

        Return Texte.ToString()
    End Function

End Class
End Namespace
