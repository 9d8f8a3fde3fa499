''' <summary>
''' Sets the language from the member name in the first argument, then prints that language's code
''' and each string between the str_First and str_Last markers, filled with the remaining arguments.
''' </summary>
Module Program
    ' Arguments: a SAFLanguageEnum member name, then the tokens.
    Sub Main(args As String())
        LoadSAFStrings()
        gSAFLang = [Enum].Parse(GetType(SAFLanguageEnum), args(0))
        Console.WriteLine(SStr(safStrings.LNG))
        Dim tokens As Object() = args.Skip(1).ToArray()
        For id As safStrings = safStrings.str_First + 1 To safStrings.str_Last - 1
            Console.WriteLine(SStr(id, tokens))
        Next
    End Sub
End Module
