' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows.Component), which can't be had here.
Namespace Esri.Apf.Windows.Component
    Public Class KMMenuSkinner
        Inherits System.ComponentModel.Component

        Public Sub New(ByVal container As IContainer)
            Throw New NotImplementedException()
        End Sub

        Public Property IconStyle As Globals.IconStyle

        Public Property ImageList As ImageList

        Public Property MenuBarColor As Color

        Public Property MenuBarItemShadowColor As Color

        Public Property SelectMenuBarItemFillStyle As Globals.MenuBarItemFillStyles

        Public Property SelectMenuStyle As Globals.MenuStyles

        Public Sub SetBackColor(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetBackColorGradientMode(ByVal item As MenuItem, ByVal value As LinearGradientMode)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetBackColorStyle(ByVal item As MenuItem, ByVal value As Globals.BackColorStyles)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetBarColor(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetBorderColor(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetCheckBoxBackColor(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetCheckBoxHiLiteColor(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetGradientBackColorLeft(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetGradientBackColorRight(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetHiLiteColor(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetHiLiteFont(ByVal item As MenuItem, ByVal value As Font)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetHiLiteFontColor(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetImageIndex(ByVal item As MenuItem, ByVal value As Integer)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetMainMenuHiLiteColor1(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetMainMenuHiLiteColor2(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetMainMenuSelectionGradientColor1(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetMainMenuSelectionGradientColor2(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetMenuBarItemFillStyle(ByVal item As MenuItem, ByVal value As Globals.MenuBarItemFillStyles)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetMenuBarMenuItemShadowColor(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetMenuFont(ByVal item As MenuItem, ByVal value As Font)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetMenuFontColor(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetMenuIconStyle(ByVal item As MenuItem, ByVal value As Globals.IconStyle)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetMenuItemImageList(ByVal item As MenuItem, ByVal value As ImageList)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetMenuStyle(ByVal item As MenuItem, ByVal value As Globals.MenuStyles)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetShadowUnderMBMItem(ByVal item As MenuItem, ByVal value As Boolean)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetSideBarLeftColor(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

        Public Sub SetSideBarRightColor(ByVal item As MenuItem, ByVal value As Color)
            Throw New NotImplementedException()
        End Sub

    End Class
End Namespace
