''' <summary>
''' Checks SStr against the string table that the constructor loads before each test, with each test
''' setting the global gSAFLang first, since the same string id is expected to give different text
''' per language.
''' </summary>
Public Class UIStringsTests

    Public Sub New()
        LoadSAFStrings()
    End Sub

    <Fact>
    Public Sub MessageInCurrentLanguage()
        gSAFLang = SAFLanguageEnum.safEst
        Assert.Equal("QlikView fail 'Sales.qvw' puudub!", SStr(safStrings.str_ErrMissingQlikViewFile, "Sales.qvw"))
        gSAFLang = SAFLanguageEnum.safLat
        Assert.Equal("Iztrūkst QlikView fails 'Sales.qvw'", SStr(safStrings.str_ErrMissingQlikViewFile, "Sales.qvw"))
    End Sub

    <Fact>
    Public Sub LanguageCode()
        gSAFLang = SAFLanguageEnum.safEst
        Assert.Equal("EST", SStr(safStrings.LNG))
        gSAFLang = SAFLanguageEnum.safFin
        Assert.Equal("FIN", SStr(safStrings.LNG))
        ' 99 is outside SAFLanguageEnum, and the language code expected for it is an empty string.
        gSAFLang = CType(99, SAFLanguageEnum)
        Assert.Equal("", SStr(safStrings.LNG))
    End Sub

    <Fact>
    Public Sub MissingTextFallsBackToEnglish()
        gSAFLang = SAFLanguageEnum.safFin
        Assert.Equal("Set Reference", SStr(safStrings.str_SetReference))
    End Sub

    <Fact>
    Public Sub TokensFillFromHighestIndexDown()
        gSAFLang = SAFLanguageEnum.safEng
        ' The first token keeps its literal %2, so the second token is not put into text that an
        ' earlier token already filled.
        Assert.Equal("Last update: a%2", SStr(safStrings.str_QlikUpdateTime, "a%2", "b"))
    End Sub

    <Fact>
    Public Sub ErrorPaths()
        gSAFLang = SAFLanguageEnum.safEng
        Assert.Equal("", SStr(safStrings.str_First))
        Assert.Equal("", SStr(safStrings.str_Last))
        ' A token that is a plain Object is expected to make SStr return Nothing rather than text.
        Assert.Null(SStr(safStrings.str_SetReference, New Object()))
    End Sub
End Class
