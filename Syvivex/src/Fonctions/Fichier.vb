Namespace Fonctions
Public Class Fichier

    ''' <summary>
    ''' Retourne le dossier des données du programme, à côté du dossier Trace de TraceApp :
    ''' [CommonApplicationData]/[Société]/[Programme]/Data. Le dossier est créé s'il n'existe pas.
    ''' </summary>
    Public Shared Function ObtenirRepertoireData() As String
        Dim Repertoire As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                                                   My.Application.Info.CompanyName, My.Application.Info.AssemblyName, "Data")
        IO.Directory.CreateDirectory(Repertoire)
        Return Repertoire
    End Function

End Class
End Namespace
