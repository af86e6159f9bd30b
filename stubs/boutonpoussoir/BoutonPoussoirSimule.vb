' Stand-in for the RS232 push button: a button wired across a serial port's transmit and receive
' lines. It sits on the far end of a socat pseudo-terminal pair and, while "pressed", sends back
' every byte it reads; while released it drops them.
' Command line: BoutonPoussoirSimule.exe <pseudo-terminal> [appuyer]
' Standard input: one command a line, "appuyer" (press) or "relacher" (release).

''' <summary>
''' Programme de remplacement du bouton poussoir RS232 (voir l'en-tête du fichier).
''' </summary>
Module Programme

    ''' <summary>
    ''' Vrai tant que le bouton est appuyé ; écrit par l'entrée standard, lu par le thread d'écho.
    ''' </summary>
    Private _Appuye As Boolean = False

    Sub Main(ByVal Arguments As String())
        ' Sans tampon (taille 1) : un tampon commun à la lecture et à l'écriture renverrait
        ' chaque octet deux fois.
        Dim Ligne As New IO.FileStream(Arguments(0), IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite, 1)
        _Appuye = Arguments.Length > 1 AndAlso Arguments(1) = "appuyer"

        Dim Echo As New Threading.Thread(Sub() Renvoyer(Ligne))
        Echo.Start()

        ' Sans entrée standard (fin de flux), l'état reste celui de la ligne de commande.
        Dim Commande As String = Console.ReadLine()
        While Commande IsNot Nothing
            Select Case Commande.Trim()
                Case "appuyer"
                    _Appuye = True
                Case "relacher"
                    _Appuye = False
            End Select
            Console.WriteLine(If(_Appuye, "appuye", "relache"))
            Commande = Console.ReadLine()
        End While
        Echo.Join()
    End Sub

    ''' <summary>
    ''' Lit la ligne octet par octet et renvoie ce qui est lu tant que le bouton est appuyé.
    ''' </summary>
    Private Sub Renvoyer(ByVal Ligne As IO.FileStream)
        Dim Tampon(255) As Byte
        Dim Lus As Integer = Ligne.Read(Tampon, 0, Tampon.Length)
        While Lus > 0
            If Threading.Volatile.Read(_Appuye) Then
                Ligne.Write(Tampon, 0, Lus)
                Ligne.Flush()
            End If
            Lus = Ligne.Read(Tampon, 0, Tampon.Length)
        End While
    End Sub

End Module
