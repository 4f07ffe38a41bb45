''' <summary>
''' Groups a Double JD with Int16 year, month and day fields plus Single hours.
''' </summary>
Public Class cCivilDate
    Dim JD As Double
    Dim Year As Int16
    Dim Month As Int16
    Dim Day As Int16
    Dim Hrs As Single
End Class
