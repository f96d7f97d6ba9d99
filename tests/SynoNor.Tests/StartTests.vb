Imports SynoNor

''' <summary>
''' Job 1: the program starts. The main form is made as My.MyApplication makes it, loads and shows
''' (its device lists: SourcesTests).
''' </summary>
Public Class StartTests
End Class
