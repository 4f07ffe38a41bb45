' Stand-in for the settlements-and-alert-areas library (namespace cYishuvimAreas, class
' cYishuvimAreas): the settlements and the name of the alert area each belongs to, for the siren
' tab of the options. The stand-in holds a short list of real settlements across several areas;
' the area name (Area_a_Num) is what the siren poll looks for in the alerts feed. The key is kept,
' not checked.
Namespace cYishuvimAreas

    Public Class cYishuvimAreas

        Private ReadOnly myKey As String
        Private ReadOnly dtYishuvim As New DataTable("Yishuvim")

        ''' <summary>
        ''' The settlements sorted by name, with the columns Name and Area_a_Num.
        ''' </summary>
        Public ReadOnly dvYishuvim As DataView

        Public Sub New(Key As String)
            myKey = Key
            dtYishuvim.Columns.Add("Name", GetType(String))
            dtYishuvim.Columns.Add("Area_a_Num", GetType(String))
            For Each Row As String() In {
                    New String() {"שדרות", "עוטף עזה"},
                    New String() {"נתיב העשרה", "עוטף עזה"},
                    New String() {"אשקלון", "מערב לכיש"},
                    New String() {"קריית שמונה", "קו העימות"},
                    New String() {"מטולה", "קו העימות"},
                    New String() {"תל אביב - יפו", "דן"},
                    New String() {"רמת גן", "דן"},
                    New String() {"ירושלים", "ירושלים"},
                    New String() {"נתניה", "שרון"},
                    New String() {"כפר סבא", "שרון"},
                    New String() {"רחובות", "השפלה"},
                    New String() {"באר שבע", "מרכז הנגב"},
                    New String() {"אילת", "אילת"},
                    New String() {"אריאל", "שומרון"}}
                dtYishuvim.Rows.Add(Row(0), Row(1))
            Next
            dtYishuvim.AcceptChanges()
            dvYishuvim = New DataView(dtYishuvim) With {.Sort = "Name"}
        End Sub

    End Class

End Namespace
