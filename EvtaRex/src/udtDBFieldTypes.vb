''' <summary>
''' Groups five Integer values, one for each database field type.
''' </summary>
Public Structure udtDBFieldTypes
    Dim IsBoolean As Integer
    Dim IsDate As Integer
    Dim IsInteger As Integer
    Dim IsFloat As Integer
    Dim IsString As Integer
End Structure
