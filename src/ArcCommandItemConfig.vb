Public Class ArcCommandItemConfig

    Public msProgId As String

    Public msCaption As String

    Public msMessage As String

    Public msParams As String

    Public mBmpImage As Bitmap

End Class
