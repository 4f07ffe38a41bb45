''' <summary>
''' Defines three distinct Byte constants: Winter as 0, Summer as 1 and Auto as 2.
''' </summary>
Class cClock
    Public Const Winter As Byte = 0
    Public Const Summer As Byte = 1
    Public Const Auto As Byte = 2
End Class
