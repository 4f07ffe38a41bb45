Option Strict Off
''' <summary>
''' The languages of the calendar texts. LoazEnglish (0) and LoazHebrew (1) are the two values
''' of the interface language; LoazGerman (5) is shown in Hebrew letters, as the content code's
''' "TextLanguage = 1 Or TextLanguage = 5" tests expect. Israel is Hebrew with the Israeli
''' (full) spelling of the weekly portions.
''' </summary>
Public Module modLanguage
    Public Enum LanguageField As Byte
        Hebrew = 2
        Israel = 3
        LoazHebrew = 1
        LoazEnglish = 0
        LoazFarsi = 4
        LoazGerman = 5
    End Enum
End Module
