Imports System.ComponentModel

<RunInstaller(True)>
Partial Public Class Installer

    Public Sub New()
        MyBase.New()

        AddHandler AfterInstall, AddressOf Rule_AfterInstall
    End Sub

    ''' <summary>
    ''' Écrit le programme du service de décodage (APP9), contenu dans les ressources de la
    ''' bibliothèque, dans le fichier.
    ''' </summary>
    Private Sub EcrireData(ByVal Fichier As IO.Stream)
        Using Ressource As IO.Stream = GetType(Installer).Assembly.GetManifestResourceStream("Syvivex.MyDecoder.bin")
            Ressource.CopyTo(Fichier)
        End Using
    End Sub

End Class
