''' <summary>
''' A geoprocessing toolbox, toolset or tool that the host puts in the control's palette
''' (AddItemToPalette); its type picks the palette image.
''' </summary>
Public Class GPItemConfig

    Public Enum GPToolType
        enumToolBox
        enumToolSet
        enumTool
    End Enum

    Public msName As String

    Public msDisplayName As String

    Public msDescription As String

    Public mToolType As GPItemConfig.GPToolType

End Class
