''' <summary>
''' Holds one category record as a Long ID, a Long ParentID and a Name.
''' </summary>
Public Structure Category
    Public ID As Long
    Public ParentID As Long
    Public Name As String
End Structure
