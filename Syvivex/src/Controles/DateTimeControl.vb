Imports System.Globalization

Namespace Controles
''' <summary>
''' Zone de saisie d'une date et heure, affichée et lue suivant Format. Value = Nothing
''' (Date.MinValue) affiche la date zéro, ex. "01 / 01 / 0001    00 : 00 : 00 . 000".
''' </summary>
Public Class DateTimeControl
    Inherits ZoneSaisie

    Private _Value As Date = Date.MinValue
    Private _Format As String = "dd / MM / yyyy    HH : mm : ss . fff"

    Public Sub New()
        Afficher()
    End Sub

    Public Property Value As Date
        Get
            Return _Value
        End Get
        Set(value As Date)
            _Value = value
            Afficher()
        End Set
    End Property

    ''' <summary>
    ''' Format de date .NET (culture invariante). Chaque champ doit avoir une largeur fixe (dd, MM,
    ''' yyyy, HH...) pour que les chiffres tapés tombent à leur place.
    ''' </summary>
    Public Property Format As String
        Get
            Return _Format
        End Get
        Set(value As String)
            _Format = value
            Afficher()
        End Set
    End Property

    Protected Overrides Sub Afficher()
        Text = _Value.ToString(_Format, CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>Une date qui n'existe pas (30 / 02) ou une heure hors plage (75 minutes) est refusée.</summary>
    Protected Overrides Function Lire() As Boolean
        Dim DateHeure As Date
        If Not Date.TryParseExact(Text, _Format, CultureInfo.InvariantCulture, DateTimeStyles.None, DateHeure) Then Return False
        Value = DateHeure
        Return True
    End Function

End Class
End Namespace
