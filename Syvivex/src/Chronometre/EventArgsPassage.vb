Namespace Chronometre
''' <summary>
''' Un passage reçu du chronomètre : une photocellule (Transpondeur = 0) ou un transpondeur.
''' Selon Systeme.TempsCourseHeureJour, le temps reçu est une heure du jour (DateHeure…, à la date
''' de réception) ou un temps de course (Temps…) ; l'autre valeur reste à zéro. Seules les valeurs
''' du type de passage (…Photocellule ou …Transpondeur) sont renseignées.
''' </summary>
Public Class EventArgsPassage
    Inherits EventArgs

    ''' <summary>
    ''' Canal, à partir de 0 (le canal 1 du chronomètre donne 0).
    ''' </summary>
    Public ReadOnly Property Canal As Integer
    ''' <summary>
    ''' Numéro du transpondeur, 0 pour une photocellule.
    ''' </summary>
    Public ReadOnly Property Transpondeur As Integer
    Public ReadOnly Property DateHeurePhotocellule As DateTime
    Public ReadOnly Property TempsPhotocellule As TimeSpan
    Public ReadOnly Property DateHeureTranspondeur As DateTime
    Public ReadOnly Property TempsTranspondeur As TimeSpan

    Public ReadOnly Property EstPhotocellule As Boolean
        Get
            Return Transpondeur = 0
        End Get
    End Property

    ''' <param name="Temps">Temps lu dans la ligne du passage.</param>
    ''' <param name="HeureJour">Temps est une heure du jour, sinon un temps de course.</param>
    Friend Sub New(ByVal Canal As Integer, ByVal Transpondeur As Integer, ByVal Temps As TimeSpan, ByVal HeureJour As Boolean)
        Me.Canal = Canal
        Me.Transpondeur = Transpondeur
        Dim DateHeure As DateTime
        Dim TempsCourse As TimeSpan
        If HeureJour Then
            DateHeure = DateTime.Today.Add(Temps)
        Else
            TempsCourse = Temps
        End If
        If EstPhotocellule Then
            DateHeurePhotocellule = DateHeure
            TempsPhotocellule = TempsCourse
        Else
            DateHeureTranspondeur = DateHeure
            TempsTranspondeur = TempsCourse
        End If
    End Sub

End Class
End Namespace
