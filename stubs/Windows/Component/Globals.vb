' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows.Component), which can't be had here.
Namespace Esri.Apf.Windows.Component
    Public NotInheritable Class Globals
        Public Enum BackColorStyles
            Solid
        End Enum
        Public Enum IconStyle
            Color
        End Enum
        Public Enum MenuBarItemFillStyles
            Solid
        End Enum
        Public Enum MenuStyles
            XP_BlueShadow_Rectangle
        End Enum
    End Class
End Namespace
