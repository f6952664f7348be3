''' <summary>
''' Shared variables for all forms; BookmarkURL holds url|title from slot 1, and BookIndex holds the
''' next free slot.
''' </summary>
Module Module1
    Public S As String
    Public BookIndex As Integer
    Public BookmarkURL(200) As String
    Public BookViewIcon As Boolean
    Public Message As String
    Public SortDir As Boolean
    Public SelectItem As Integer
    Public BookFadeIn As Boolean
    Public Opaq As Double
End Module
