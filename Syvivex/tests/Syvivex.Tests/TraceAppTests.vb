''' <summary>
''' TraceApp écrit dans [CommonApplicationData]\Syvivex\Syvivex\Trace\[date].txt selon le niveau de
''' « mySwitch » (Warning, dans App.config).
''' </summary>
Public Class TraceAppTests

    ''' <summary>
    ''' Logs a warning, an info line and a wrapped exception, each tagged with a fresh GUID so that
    ''' text from earlier runs cannot match, then reads the trace file back.
    ''' </summary>
    <Fact>
    Public Sub Ecrire_FiltreLeNiveauEtDetailleLesExceptions()
        Dim Marque As String = Guid.NewGuid().ToString()
        TraceApp.Ecrire(TraceLevel.Warning, "avertissement " & Marque)
        TraceApp.Ecrire(TraceLevel.Info, "information " & Marque)
        TraceApp.Ecrire(New InvalidOperationException("erreur " & Marque, New IO.IOException("cause " & Marque)))

        ' Single() fails unless exactly one TextWriterTraceListener is registered.
        Dim Ecouteur As TextWriterTraceListener = Trace.Listeners.OfType(Of TextWriterTraceListener)().Single()
        Dim Chemin As String = CType(CType(Ecouteur.Writer, IO.StreamWriter).BaseStream, IO.FileStream).Name
        Dim Texte As String
        ' FileShare.ReadWrite lets the file open while the listener still holds it for writing.
        Using Lecteur As New IO.StreamReader(New IO.FileStream(Chemin, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
            Texte = Lecteur.ReadToEnd()
        End Using

        Assert.Matches("Syvivex/Syvivex/Trace/\d{4}-\d{2}-\d{2}\.txt$", Chemin.Replace("\", "/"))
        Assert.Contains(vbTab & "avertissement " & Marque, Texte)
        ' Info is below the configured Warning level, so it must be filtered out.
        Assert.DoesNotContain("information " & Marque, Texte)
        Assert.Contains(vbTab & "Exception Syvivex v", Texte)
        Assert.Contains("Message : erreur " & Marque, Texte)
        Assert.Contains("Inner Message : cause " & Marque, Texte)
    End Sub

End Class
