' Stand-in for the SAF type library (Mellaria.SAF.SAFTypeLibNET), which no registry serves:
' only the language enum that UIStrings uses. safEng must be 0 and safFin the highest.
Public Enum SAFLanguageEnum
    safEng = 0
    safEst
    safRus
    safLat
    safLit
    safFin
End Enum
