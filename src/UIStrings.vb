' Holds a table of UI strings indexed by string ID and language, which LoadSAFStrings fills and
' SStr reads. LoadSAFStrings must run before SStr, or lookups find no text. SStr takes the
' language from gSAFLang, falls back to English when that entry is empty, and fills numbered %n
' placeholders from its extra arguments.
Option Compare Text
Option Explicit On

Imports Mellaria.SAF.SAFTypeLibNET
Imports Mellaria.SAF.SAFTypeLibNET.SAFLanguageEnum

Module UIStrings

    ''' <summary>
    ''' Translatable IDs lie strictly between str_First and str_Last. LNG is a special ID that asks
    ''' SStr for the current language code.
    ''' </summary>
    Public Enum safStrings
        LNG = 0

        str_First

        str_QlikUpdateTime
        str_QlikLicenseRequired
        str_QlikUserLicenseRequired
        str_SetReference
        str_ClearReference
        str_ErrMissingQlikViewFile
        str_ErrLoadingQlikView
        str_ErrAccessNotSupported
        str_ErrQVLicensingError
        str_ErrQVOSError

        str_Last
    End Enum

    Public gSAFLang As SAFLanguageEnum

    ''' <summary>
    ''' Rows are string IDs and columns are language enum values up to safFin. A cell that is never
    ''' written stays Nothing.
    ''' </summary>
    Private strArray(safStrings.str_Last, SAFLanguageEnum.safFin) As String

    ''' <summary>
    ''' An empty Estonian argument makes every non-English column copy the English text.
    ''' </summary>
    Private Sub Map_Str(ByVal sID As safStrings, ByVal s_Eng As String, ByVal s_Est As String,
                        Optional ByVal s_Lat As String = "", Optional ByVal s_Fin As String = "")
        strArray(sID, SAFLanguageEnum.safEng) = s_Eng
        strArray(sID, SAFLanguageEnum.safEst) = If(Len(s_Est) > 0, s_Est, s_Eng)
        strArray(sID, SAFLanguageEnum.safLat) = If(Len(s_Est) > 0, s_Lat, s_Eng)
        strArray(sID, SAFLanguageEnum.safFin) = If(Len(s_Est) > 0, s_Fin, s_Eng)
    End Sub

    Public Sub LoadSAFStrings()
        ' The third text fills the Latvian column. Finnish is left empty, and SStr resolves it to
        ' English.
        Map_Str(safStrings.str_QlikUpdateTime, "Last update: %1", "Andmed uuendatud: %1", "Last update: %1")
        Map_Str(safStrings.str_QlikLicenseRequired, "QlikView license required", "Puudub QlikView litsents", "QlikView license required")
        Map_Str(safStrings.str_QlikUserLicenseRequired, "%1 is not a QlikView user", "%1 ei ole QlikView kasutaja", "%1 is not a QlikView user")

        Map_Str(safStrings.str_SetReference, "Set Reference", "Lisa võrdlus", "Set Reference")
        Map_Str(safStrings.str_ClearReference, "Clear Reference", "Kustuta võrdlus", "Clear Reference")

        Map_Str(safStrings.str_ErrMissingQlikViewFile, "Missing QlikView layout file '%1'!", "QlikView fail '%1' puudub!", "Iztrūkst QlikView fails '%1'")
        Map_Str(safStrings.str_ErrLoadingQlikView, "Error loading QlikView data", "Viga QlikView andmete lugemisel", "Error loading QlikView data")
        Map_Str(safStrings.str_ErrAccessNotSupported, "This QlikView form is supported on SQLServer only!",
                "Antud QlikView vormi saab avada ainult SQLServeri andmebaasis!",
                "This QlikView form is supported on SQLServer only!")
        ' Latvian and Finnish are omitted, so those columns store empty strings and lookups fall
        ' back to English.
        Map_Str(safStrings.str_ErrQVLicensingError,
                "QlikView licensing error, decrease active QV users count in SAF Administrator.",
                "QlikView litsentseerimse viga, vähendage aktiivsete QV kasutajate arvu SAF Administraatoris.")
        Map_Str(safStrings.str_ErrQVOSError,
                "QlikView requires a newer operating system than Windows 98 or Windows 2000.",
                "QlikView vajab uuemat operatsioonisüsteemi kui Windows 98 või Windows 2000.")
    End Sub

    ' get localised string
    Public Function SStr(ByVal sID As safStrings, ParamArray aTokens() As Object) As String
        Dim s As String = ""

        On Error GoTo EX

        ' IDs outside the translatable range, other than LNG, yield an empty string.
        If sID > safStrings.str_First And sID < safStrings.str_Last Then
            ' A language outside this range leaves s empty, so the English text is used below.
            If gSAFLang >= safEng And gSAFLang <= safFin Then
                s = strArray(sID, gSAFLang)
            End If

            If Len(s) = 0 Then s = strArray(sID, safEng)

            If Not IsNothing(aTokens) Then
                ' Replacing from the highest index down keeps %1 from matching the start of %10:
                ' with eleven tokens, %10 is replaced before %1 runs.
                For i As Integer = UBound(aTokens) To LBound(aTokens) Step -1
                    s = Replace(s, "%" & CStr(i + 1), CStr(aTokens(i)), 1, -1, vbTextCompare)
                Next
            End If
        ElseIf sID = safStrings.LNG Then
            ' Gives a three-letter code for the current language, or an empty string for any other
            ' value.
            Select Case gSAFLang
                Case SAFLanguageEnum.safEst
                    s = "EST"
                Case SAFLanguageEnum.safEng
                    s = "ENG"
                Case SAFLanguageEnum.safRus
                    s = "RUS"
                Case SAFLanguageEnum.safLat
                    s = "LAT"
                Case SAFLanguageEnum.safLit
                    s = "LIT"
                Case SAFLanguageEnum.safFin
                    s = "FIN"
                Case Else
                    s = ""
            End Select
        Else
            s = ""
        End If
        Return s

' A runtime error jumps here, and the function returns its default value of Nothing.
EX:
    End Function
End Module
