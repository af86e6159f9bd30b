Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Outils communs aux tests : dossier du dépôt, programmes de remplacement (stubs/) et paires de
''' pseudo-terminaux (socat) qui tiennent lieu de ligne série.
''' </summary>
Public Module Outils

    ''' <summary>Dossier du dépôt : le premier dossier parent qui contient stubs/.</summary>
    Public Function Racine() As String
        Dim Dossier As String = AppDomain.CurrentDomain.BaseDirectory
        While Not IO.Directory.Exists(IO.Path.Combine(Dossier, "stubs"))
            Dossier = IO.Path.GetDirectoryName(Dossier.TrimEnd(IO.Path.DirectorySeparatorChar))
        End While
        Return Dossier
    End Function

    ''' <summary>
    ''' Démarre stubs/[Dossier]/bin/Debug/net48/[Nom].exe sous Mono, entrée standard redirigée.
    ''' </summary>
    Public Function DemarrerSimule(Dossier As String, Nom As String, Arguments As String) As Process
        Dim Info As New ProcessStartInfo("mono", """" & IO.Path.Combine(Racine(), "stubs", Dossier, "bin", "Debug", "net48", Nom & ".exe") & """ " & Arguments)
        Info.UseShellExecute = False
        Info.RedirectStandardInput = True
        Info.RedirectStandardOutput = True
        Return Process.Start(Info)
    End Function

    ''' <summary>
    ''' Démarre une paire de pseudo-terminaux liés (socat) et attend que les deux chemins existent.
    ''' </summary>
    Public Function DemarrerPairePty(CheminA As String, CheminB As String) As Process
        ' Arreter tue socat, qui laisse alors ses liens : un ancien lien passerait pour le nouveau.
        IO.File.Delete(CheminA)
        IO.File.Delete(CheminB)
        Dim Info As New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & CheminA & " pty,raw,echo=0,link=" & CheminB)
        Info.UseShellExecute = False
        Dim Socat As Process = Process.Start(Info)
        Dim Limite As Date = Date.Now.AddSeconds(5)
        While Not (IO.File.Exists(CheminA) AndAlso IO.File.Exists(CheminB)) AndAlso Date.Now < Limite
            Threading.Thread.Sleep(50)
        End While
        Return Socat
    End Function

    ''' <summary>Un port TCP libre sur 127.0.0.1.</summary>
    Public Function PortLibre() As Integer
        Dim Ecoute As New TcpListener(IPAddress.Loopback, 0)
        Ecoute.Start()
        Dim Port As Integer = CType(Ecoute.LocalEndpoint, IPEndPoint).Port
        Ecoute.Stop()
        Return Port
    End Function

    ''' <summary>Attend qu'une condition soit vraie, au plus Delai ms.</summary>
    Public Function Attendre(Condition As Func(Of Boolean), Optional Delai As Integer = 5000) As Boolean
        Dim Limite As Date = Date.Now.AddMilliseconds(Delai)
        While Not Condition() AndAlso Date.Now < Limite
            Threading.Thread.Sleep(20)
        End While
        Return Condition()
    End Function

    ''' <summary>Arrête un processus démarré par un test.</summary>
    Public Sub Arreter(Processus As Process)
        If Processus Is Nothing Then Return
        Try
            If Not Processus.HasExited Then Processus.Kill()
            Processus.WaitForExit(2000)
        Catch ex As InvalidOperationException
        End Try
    End Sub

End Module
