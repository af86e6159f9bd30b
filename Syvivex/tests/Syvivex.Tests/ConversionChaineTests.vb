Imports Syvivex.Fonctions

Public Class ConversionChaineTests

    <Fact>
    Public Sub TimeSpanToString_ComptePlusDe24HeuresEtLeSigne()
        ' One day, 2 h, 3 min, 4 s and 56 ms, where "hh" counts total hours (24 + 2 = 26), not
        ' hours within the day.
        Dim Temps As TimeSpan = New TimeSpan(1, 2, 3, 4, 56)
        Assert.Equal("26:03:04.056", Conversion.TimeSpanToString(Temps, "hh:mm:ss.fff"))
        ' A negative span gets a leading "-", "hhh" pads hours to three digits, and the literal
        ' spaces in the format are kept.
        Assert.Equal("-026 : 03 : 04 . 056", Conversion.TimeSpanToString(Temps.Negate(), "hhh : mm : ss . fff"))
        Assert.Equal("00:00:00.000", Conversion.TimeSpanToString(TimeSpan.Zero, "hh:mm:ss.fff"))
    End Sub

    <Fact>
    Public Sub ObtenirValeurChamp_LitLesReponsesJsonDeLaCamera()
        Dim Reponse As String = "{""apiVersion"": ""1.0"", ""data"": {""dateTime"": ""2026-12-15T08:30:00Z""}}"
        Assert.Equal("2026-12-15T08:30:00Z", Chaine.ObtenirValeurChamp(Reponse, 0, """dateTime"": ", """", """"))

        Dim Erreur As String = "{""error"": {""code"": ""2002"", ""message"": ""Invalid dateTime""}}"
        ' This marker ends without the space, yet the text between the next pair of quotes is
        ' still returned.
        Assert.Equal("2002", Chaine.ObtenirValeurChamp(Erreur, 0, """code"":", """", """"))
        Assert.Equal("Invalid dateTime", Chaine.ObtenirValeurChamp(Erreur, 0, """message"":", """", """"))
        ' A marker absent from the response yields an empty string rather than Nothing.
        Assert.Equal("", Chaine.ObtenirValeurChamp(Erreur, 0, """dateTime"": ", """", """"))
    End Sub

End Class
