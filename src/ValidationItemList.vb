''' <summary>
''' The findings of one step's validation, in the order they were found.
''' </summary>
Public Class ValidationItemList
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Adds a finding at the end of the list.
    ''' </summary>
    Public Sub Add(ByVal pItem As ValidationItem)
        Me.List.Add(pItem)
    End Sub

    ''' <summary>
    ''' The number of findings that are errors (not warnings).
    ''' </summary>
    Public Function ErrorCount() As Integer
        Dim iCount As Integer = 0
        For Each pItem As ValidationItem In Me.List
            If pItem.IsError Then iCount += 1
        Next
        Return iCount
    End Function

End Class
