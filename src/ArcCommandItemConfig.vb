''' <summary>
''' An ArcMap command that the host puts in the control's palette (AddItemToPalette): its prog id,
''' caption, message (the tooltip), parameters and image.
''' </summary>
Public Class ArcCommandItemConfig

    Public msProgId As String

    Public msCaption As String

    Public msMessage As String

    Public msParams As String

    ''' <summary>
    ''' The palette item's image; Nothing for none.
    ''' </summary>
    Public mBmpImage As Bitmap

End Class
