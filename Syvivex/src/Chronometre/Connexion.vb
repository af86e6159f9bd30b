Namespace Chronometre
''' <summary>
''' Paramètres de connexion au système de chronométrage, enregistrés dans Settings.xml avec les
''' paramètres du programme (XmlSerializer) : champs publics, constructeur sans paramètre qui
''' donne les valeurs par défaut.
''' </summary>
<Serializable, Reflection.Obfuscation(Exclude:=True)> Public Class Connexion

    ''' <summary>
    ''' Désactivé, aucune connexion n'est ouverte.
    ''' </summary>
    Public Activer As Boolean = False
    ''' <summary>
    ''' Connexion par PortSerie, sinon par le réseau vers AdresseIP:PortDistant.
    ''' </summary>
    Public UtiliserPortSerie As Boolean = True
    Public PortSerie As String = "COM1"
    Public AdresseIP As String = "127.0.0.1"
    Public PortDistant As Integer = 5000
    ''' <summary>
    ''' Port local de la connexion réseau, 0 = port choisi par le système.
    ''' </summary>
    Public PortLocal As Integer = 0
    Public Protocole As Systeme.EnumProtocole = Systeme.EnumProtocole.Texte
    ''' <summary>
    ''' Le chronomètre donne l'heure du jour des passages, sinon leur temps de course.
    ''' </summary>
    Public TempsCourseHeureJour As Boolean = True

    ''' <summary>
    ''' Texte de la connexion : le port série, ou l'adresse et le port distant, ex. "127.0.0.1:5000".
    ''' </summary>
    ''' <param name="Complet">Ajoute le protocole, ex. "COM1 (Texte)".</param>
    Public Overloads Function ToString(ByVal Complet As Boolean) As String
        Dim Texte As String = If(UtiliserPortSerie, PortSerie, AdresseIP & ":" & PortDistant.ToString)
        If Complet Then Texte &= " (" & Protocole.ToString & ")"
        Return Texte
    End Function

End Class
End Namespace
