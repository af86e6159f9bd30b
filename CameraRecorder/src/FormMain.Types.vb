' Declares, inside the form class, the EnumColonnes enumeration and a set of delegate types that
' follow the sender-plus-event-arguments signature for push-button, camera and stopwatch events.
Imports Syvivex

Partial Public Class FormMain

    ''' <summary>
    ''' Members take the default values 0 to 3 in declaration order, so reordering or inserting a
    ''' member changes the number each existing name stands for.
    ''' </summary>
    Enum EnumColonnes
        Type
        DateHeure
        Temps
        Numero
    End Enum

    Public Delegate Sub DelegateBoutonPoussoirConnexionChange(Sender As Object, e As EventArgs)
    Public Delegate Sub DelegateBoutonPoussoirEtatBouton(Sender As Object, e As EventArgs)
    Public Delegate Sub DelegateCameraConnexionChange(Sender As Object, e As EventArgs)
    Public Delegate Sub DelegateCameraDetectionMouvementsConnexionChange(Sender As Object, e As EventArgs)
    Public Delegate Sub DelegateCameraDetectionMouvementsLectureConfiguration(Sender As Object, e As EventArgs)
    ''' <summary>
    ''' This delegate and the passage, data and image delegates take argument types declared within
    ''' Camera or Chronometre, so a handler bound to them needs those exact parameter types rather
    ''' than plain EventArgs.
    ''' </summary>
    Public Delegate Sub DelegateCameraDetectionMouvementsRecu(Sender As Object, e As Camera.EventArgsDetectionMouvement)
    Public Delegate Sub DelegateChronometreEtatRecu(Sender As Object, e As EventArgs)
    Public Delegate Sub DelegateChronometrePassageRecu(Sender As Object, e As Chronometre.EventArgsPassage)
    Public Delegate Sub DelegateChronometreConnexionChange(Sender As Object, e As EventArgs)
    Public Delegate Sub DelegateCameraDonneesRecues(Sender As Object, e As Camera.EventArgsDonneesRecues)
    Public Delegate Sub DelegateCameraImagesRecues(Sender As Object, e As Camera.EventArgsCameraImage)
End Class
