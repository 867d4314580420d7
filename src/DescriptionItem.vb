''' <summary>
''' The description of a step or workflow, as RTF (what the description tooltip shows) or as
''' plain text.
''' </summary>
Public Class DescriptionItem

    ''' <summary>
    ''' The description, RTF when it starts with "{\rtf", else plain text.
    ''' </summary>
    Public Property Description As String = ""

    ''' <summary>
    ''' The length of the text a reader sees: of the plain text that RTF stands for, else of the
    ''' description itself. 0 means there is nothing to show.
    ''' </summary>
    Public ReadOnly Property DescriptionTextLength As Integer
        Get
            If Not Me.Description.StartsWith("{\rtf") Then Return Me.Description.Length
            Using rtb As New RichTextBox()
                rtb.Rtf = Me.Description
                Return rtb.Text.Length
            End Using
        End Get
    End Property

End Class
