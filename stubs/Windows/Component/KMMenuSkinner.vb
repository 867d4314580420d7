' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows.Component), which can't be had here.
Namespace Esri.Apf.Windows.Component
    ''' <summary>
    ''' An extender that skins owner-drawn menu items: it keeps the colours, fonts and image set
    ''' for each MenuItem and measures and draws the item in the XP style (a side bar holding the
    ''' image or check mark, the text and shortcut, a framed highlight on the selected item and a
    ''' line for separators).
    ''' </summary>
    Public Class KMMenuSkinner
        Inherits System.ComponentModel.Component

        ''' <summary>Width of the side bar holding the image or the check mark.</summary>
        Private Const SIDEBAR_WIDTH As Integer = 24
        ''' <summary>Gap between the side bar and the text, and around the shortcut text.</summary>
        Private Const TEXT_GAP As Integer = 8
        ''' <summary>Room at the right for the arrow of a submenu.</summary>
        Private Const ARROW_WIDTH As Integer = 16
        ''' <summary>Height of a separator item.</summary>
        Private Const SEPARATOR_HEIGHT As Integer = 5

        ''' <summary>The values set for each item, by the name of their Set... method.</summary>
        Private ReadOnly mpItemValues As New Dictionary(Of MenuItem, Dictionary(Of String, Object))

        Public Sub New(ByVal container As IContainer)
            MyBase.New()
            container.Add(Me)
        End Sub

#Region "Properties for all items"
        ''' <summary>How the images are drawn.</summary>
        Public Property IconStyle As Globals.IconStyle

        ''' <summary>The images of items that have no image list of their own.</summary>
        Public Property ImageList As ImageList

        ''' <summary>Colour of a main menu bar.</summary>
        Public Property MenuBarColor As Color

        ''' <summary>Shadow colour of a main menu bar item.</summary>
        Public Property MenuBarItemShadowColor As Color

        ''' <summary>Fill style of a selected main menu bar item.</summary>
        Public Property SelectMenuBarItemFillStyle As Globals.MenuBarItemFillStyles

        ''' <summary>Style of a selected item.</summary>
        Public Property SelectMenuStyle As Globals.MenuStyles
#End Region

#Region "Values per item"
        ''' <summary>Background of the item.</summary>
        Public Sub SetBackColor(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "BackColor", value)
        End Sub

        ''' <summary>Direction of a gradient background.</summary>
        Public Sub SetBackColorGradientMode(ByVal item As MenuItem, ByVal value As LinearGradientMode)
            Me.SetValue(item, "BackColorGradientMode", value)
        End Sub

        ''' <summary>How the background is filled.</summary>
        Public Sub SetBackColorStyle(ByVal item As MenuItem, ByVal value As Globals.BackColorStyles)
            Me.SetValue(item, "BackColorStyle", value)
        End Sub

        ''' <summary>Colour of the menu bar the item sits on.</summary>
        Public Sub SetBarColor(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "BarColor", value)
        End Sub

        ''' <summary>Frame of the highlight and of the check box.</summary>
        Public Sub SetBorderColor(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "BorderColor", value)
        End Sub

        ''' <summary>Fill of the check box of a checked item.</summary>
        Public Sub SetCheckBoxBackColor(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "CheckBoxBackColor", value)
        End Sub

        ''' <summary>Fill of the check box of a checked item while it is selected.</summary>
        Public Sub SetCheckBoxHiLiteColor(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "CheckBoxHiLiteColor", value)
        End Sub

        ''' <summary>Left colour of a gradient background.</summary>
        Public Sub SetGradientBackColorLeft(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "GradientBackColorLeft", value)
        End Sub

        ''' <summary>Right colour of a gradient background.</summary>
        Public Sub SetGradientBackColorRight(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "GradientBackColorRight", value)
        End Sub

        ''' <summary>Fill of the selected item.</summary>
        Public Sub SetHiLiteColor(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "HiLiteColor", value)
        End Sub

        ''' <summary>Font of the selected item.</summary>
        Public Sub SetHiLiteFont(ByVal item As MenuItem, ByVal value As Font)
            Me.SetValue(item, "HiLiteFont", value)
        End Sub

        ''' <summary>Text colour of the selected item.</summary>
        Public Sub SetHiLiteFontColor(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "HiLiteFontColor", value)
        End Sub

        ''' <summary>Index of the item's image in its image list; -1 for none.</summary>
        Public Sub SetImageIndex(ByVal item As MenuItem, ByVal value As Integer)
            Me.SetValue(item, "ImageIndex", value)
        End Sub

        ''' <summary>First colour of a highlighted main menu item.</summary>
        Public Sub SetMainMenuHiLiteColor1(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "MainMenuHiLiteColor1", value)
        End Sub

        ''' <summary>Second colour of a highlighted main menu item.</summary>
        Public Sub SetMainMenuHiLiteColor2(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "MainMenuHiLiteColor2", value)
        End Sub

        ''' <summary>First gradient colour of a selected main menu item.</summary>
        Public Sub SetMainMenuSelectionGradientColor1(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "MainMenuSelectionGradientColor1", value)
        End Sub

        ''' <summary>Second gradient colour of a selected main menu item.</summary>
        Public Sub SetMainMenuSelectionGradientColor2(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "MainMenuSelectionGradientColor2", value)
        End Sub

        ''' <summary>Fill style of the item on a main menu bar.</summary>
        Public Sub SetMenuBarItemFillStyle(ByVal item As MenuItem, ByVal value As Globals.MenuBarItemFillStyles)
            Me.SetValue(item, "MenuBarItemFillStyle", value)
        End Sub

        ''' <summary>Shadow colour of the item on a main menu bar.</summary>
        Public Sub SetMenuBarMenuItemShadowColor(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "MenuBarMenuItemShadowColor", value)
        End Sub

        ''' <summary>Font of the item.</summary>
        Public Sub SetMenuFont(ByVal item As MenuItem, ByVal value As Font)
            Me.SetValue(item, "MenuFont", value)
        End Sub

        ''' <summary>Text colour of the item.</summary>
        Public Sub SetMenuFontColor(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "MenuFontColor", value)
        End Sub

        ''' <summary>How the item's image is drawn.</summary>
        Public Sub SetMenuIconStyle(ByVal item As MenuItem, ByVal value As Globals.IconStyle)
            Me.SetValue(item, "MenuIconStyle", value)
        End Sub

        ''' <summary>The image list the item's image index points into.</summary>
        Public Sub SetMenuItemImageList(ByVal item As MenuItem, ByVal value As ImageList)
            Me.SetValue(item, "MenuItemImageList", value)
        End Sub

        ''' <summary>Style of the item when selected.</summary>
        Public Sub SetMenuStyle(ByVal item As MenuItem, ByVal value As Globals.MenuStyles)
            Me.SetValue(item, "MenuStyle", value)
        End Sub

        ''' <summary>Whether a main menu bar item has a shadow under it.</summary>
        Public Sub SetShadowUnderMBMItem(ByVal item As MenuItem, ByVal value As Boolean)
            Me.SetValue(item, "ShadowUnderMBMItem", value)
        End Sub

        ''' <summary>Left colour of the side bar.</summary>
        Public Sub SetSideBarLeftColor(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "SideBarLeftColor", value)
        End Sub

        ''' <summary>Right colour of the side bar.</summary>
        Public Sub SetSideBarRightColor(ByVal item As MenuItem, ByVal value As Color)
            Me.SetValue(item, "SideBarRightColor", value)
        End Sub

        ''' <summary>
        ''' Keeps the value for the item. The first value set for an item hooks its MeasureItem
        ''' and DrawItem events, which take effect once the item is OwnerDraw.
        ''' </summary>
        Private Sub SetValue(ByVal item As MenuItem, ByVal sName As String, ByVal value As Object)
            Dim pValues As Dictionary(Of String, Object) = Nothing
            If Not Me.mpItemValues.TryGetValue(item, pValues) Then
                pValues = New Dictionary(Of String, Object)
                Me.mpItemValues.Add(item, pValues)
                AddHandler item.MeasureItem, AddressOf Me.MenuItem_MeasureItem
                AddHandler item.DrawItem, AddressOf Me.MenuItem_DrawItem
                AddHandler item.Disposed, AddressOf Me.MenuItem_Disposed
            End If
            pValues(sName) = value
        End Sub

        ''' <summary>
        ''' The value set for the item, or oDefault when none was set.
        ''' </summary>
        Private Function GetValue(ByVal item As MenuItem, ByVal sName As String, ByVal oDefault As Object) As Object
            Dim pValues As Dictionary(Of String, Object) = Nothing
            Dim oValue As Object = Nothing
            If Me.mpItemValues.TryGetValue(item, pValues) AndAlso pValues.TryGetValue(sName, oValue) AndAlso oValue IsNot Nothing Then
                Return oValue
            End If
            Return oDefault
        End Function

        Private Sub MenuItem_Disposed(ByVal sender As Object, ByVal e As EventArgs)
            Dim item As MenuItem = DirectCast(sender, MenuItem)
            RemoveHandler item.MeasureItem, AddressOf Me.MenuItem_MeasureItem
            RemoveHandler item.DrawItem, AddressOf Me.MenuItem_DrawItem
            RemoveHandler item.Disposed, AddressOf Me.MenuItem_Disposed
            Me.mpItemValues.Remove(item)
        End Sub
#End Region

#Region "Measuring and drawing"
        Private Shared Function IsSeparator(ByVal item As MenuItem) As Boolean
            Return item.Text = "-"
        End Function

        ''' <summary>
        ''' The shortcut as the menu shows it, for example "Ctrl+N"; "" when there is none.
        ''' </summary>
        Private Shared Function ShortcutText(ByVal item As MenuItem) As String
            If Not item.ShowShortcut OrElse item.Shortcut = Shortcut.None Then Return ""
            Return TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(CType(item.Shortcut, Keys))
        End Function

        ''' <summary>
        ''' The item's image: from its own image list, else from the skinner's, at its image index.
        ''' </summary>
        Private Function ItemImage(ByVal item As MenuItem) As Image
            Dim iIndex As Integer = CInt(Me.GetValue(item, "ImageIndex", -1))
            Dim pImages As ImageList = CType(Me.GetValue(item, "MenuItemImageList", Me.ImageList), ImageList)
            If pImages Is Nothing OrElse iIndex < 0 OrElse iIndex >= pImages.Images.Count Then Return Nothing
            Return pImages.Images(iIndex)
        End Function

        Private Function ItemFont(ByVal item As MenuItem, ByVal bSelected As Boolean) As Font
            Dim pFont As Font = CType(Me.GetValue(item, "MenuFont", SystemInformation.MenuFont), Font)
            If bSelected Then pFont = CType(Me.GetValue(item, "HiLiteFont", pFont), Font)
            Return pFont
        End Function

        Private Sub MenuItem_MeasureItem(ByVal sender As Object, ByVal e As MeasureItemEventArgs)
            Dim item As MenuItem = DirectCast(sender, MenuItem)
            If IsSeparator(item) Then
                e.ItemHeight = SEPARATOR_HEIGHT
                e.ItemWidth = SIDEBAR_WIDTH
                Return
            End If
            Dim pFont As Font = Me.ItemFont(item, False)
            Dim tText As Size = TextRenderer.MeasureText(e.Graphics, item.Text, pFont)
            Dim iWidth As Integer = SIDEBAR_WIDTH + TEXT_GAP + tText.Width + ARROW_WIDTH
            Dim sShortcut As String = ShortcutText(item)
            If sShortcut.Length > 0 Then
                iWidth += TEXT_GAP * 2 + TextRenderer.MeasureText(e.Graphics, sShortcut, pFont).Width
            End If
            Dim iHeight As Integer = tText.Height + 6
            Dim pImage As Image = Me.ItemImage(item)
            If pImage IsNot Nothing Then iHeight = Math.Max(iHeight, pImage.Height + 6)
            e.ItemWidth = iWidth
            e.ItemHeight = Math.Max(iHeight, 22)
        End Sub

        Private Sub MenuItem_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
            Dim item As MenuItem = DirectCast(sender, MenuItem)
            Dim g As Graphics = e.Graphics
            Dim tBounds As Rectangle = e.Bounds
            ' Mono raises DrawItem for hidden items too, with no height.
            If tBounds.Width <= 0 OrElse tBounds.Height <= 0 Then Return
            Dim bSelected As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected
            Dim bEnabled As Boolean = item.Enabled AndAlso (e.State And (DrawItemState.Disabled Or DrawItemState.Grayed)) = 0
            Dim tSideBar As New Rectangle(tBounds.Left, tBounds.Top, SIDEBAR_WIDTH, tBounds.Height)
            Dim cBorder As Color = CType(Me.GetValue(item, "BorderColor", SystemColors.Highlight), Color)

            ' Background and side bar
            Using pBack As New SolidBrush(CType(Me.GetValue(item, "BackColor", SystemColors.Menu), Color))
                g.FillRectangle(pBack, tBounds)
            End Using
            Using pSide As New LinearGradientBrush(New Rectangle(tSideBar.Left, tSideBar.Top, tSideBar.Width + 1, tSideBar.Height), _
                                                   CType(Me.GetValue(item, "SideBarLeftColor", SystemColors.Menu), Color), _
                                                   CType(Me.GetValue(item, "SideBarRightColor", SystemColors.Menu), Color), _
                                                   LinearGradientMode.Horizontal)
                g.FillRectangle(pSide, tSideBar)
            End Using

            If IsSeparator(item) Then
                Dim iY As Integer = tBounds.Top + tBounds.Height \ 2
                Using pLine As New Pen(SystemColors.ControlDark)
                    g.DrawLine(pLine, tSideBar.Right + TEXT_GAP, iY, tBounds.Right - 1, iY)
                End Using
                Return
            End If

            ' Highlight: a framed rectangle over the whole item
            If bSelected AndAlso bEnabled Then
                Dim tHiLite As New Rectangle(tBounds.Left + 1, tBounds.Top, tBounds.Width - 3, tBounds.Height - 1)
                Using pHiLite As New SolidBrush(CType(Me.GetValue(item, "HiLiteColor", SystemColors.Highlight), Color))
                    g.FillRectangle(pHiLite, tHiLite)
                End Using
                Using pBorder As New Pen(cBorder)
                    g.DrawRectangle(pBorder, tHiLite)
                End Using
            End If

            ' Check box, then the image over it
            Dim tIcon As New Rectangle(tSideBar.Left + 3, tBounds.Top + (tBounds.Height - 18) \ 2, 18, 18)
            If item.Checked Then
                Dim sCheckColor As String = "CheckBoxBackColor"
                If bSelected Then sCheckColor = "CheckBoxHiLiteColor"
                Using pCheck As New SolidBrush(CType(Me.GetValue(item, sCheckColor, SystemColors.Window), Color))
                    g.FillRectangle(pCheck, tIcon)
                End Using
                Using pBorder As New Pen(cBorder)
                    g.DrawRectangle(pBorder, tIcon)
                End Using
            End If
            Dim pImage As Image = Me.ItemImage(item)
            If pImage IsNot Nothing Then
                Dim tImage As New Rectangle(tIcon.Left + (tIcon.Width - pImage.Width) \ 2 + 1, _
                                            tIcon.Top + (tIcon.Height - pImage.Height) \ 2 + 1, pImage.Width, pImage.Height)
                If bEnabled Then
                    g.DrawImage(pImage, tImage)
                Else
                    ControlPaint.DrawImageDisabled(g, pImage, tImage.Left, tImage.Top, Color.Transparent)
                End If
            ElseIf item.Checked Then
                Me.DrawCheckMark(g, tIcon, bEnabled)
            End If

            ' Text, shortcut and submenu arrow
            Dim pFont As Font = Me.ItemFont(item, bSelected)
            Dim cText As Color = CType(Me.GetValue(item, "MenuFontColor", SystemColors.MenuText), Color)
            If bSelected Then cText = CType(Me.GetValue(item, "HiLiteFontColor", cText), Color)
            If Not bEnabled Then cText = SystemColors.GrayText
            Dim tText As New Rectangle(tSideBar.Right + TEXT_GAP, tBounds.Top, _
                                       tBounds.Width - SIDEBAR_WIDTH - TEXT_GAP - ARROW_WIDTH, tBounds.Height)
            Dim eFlags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine
            If (e.State And DrawItemState.NoAccelerator) = DrawItemState.NoAccelerator Then eFlags = eFlags Or TextFormatFlags.HidePrefix
            TextRenderer.DrawText(g, item.Text, pFont, tText, cText, eFlags Or TextFormatFlags.Left)
            Dim sShortcut As String = ShortcutText(item)
            If sShortcut.Length > 0 Then
                TextRenderer.DrawText(g, sShortcut, pFont, tText, cText, eFlags Or TextFormatFlags.Right Or TextFormatFlags.NoPrefix Or TextFormatFlags.NoClipping)
            End If
            If item.IsParent Then
                Me.DrawSubmenuArrow(g, New Rectangle(tBounds.Right - ARROW_WIDTH, tBounds.Top, ARROW_WIDTH, tBounds.Height), cText)
            End If
        End Sub

        Private Sub DrawCheckMark(ByVal g As Graphics, ByVal tBox As Rectangle, ByVal bEnabled As Boolean)
            Dim cMark As Color = SystemColors.MenuText
            If Not bEnabled Then cMark = SystemColors.GrayText
            Dim iX As Integer = tBox.Left + 5
            Dim iY As Integer = tBox.Top + 8
            Using pMark As New Pen(cMark, 2)
                g.DrawLines(pMark, New Point() {New Point(iX, iY), New Point(iX + 3, iY + 3), New Point(iX + 9, iY - 3)})
            End Using
        End Sub

        Private Sub DrawSubmenuArrow(ByVal g As Graphics, ByVal tArea As Rectangle, ByVal cArrow As Color)
            Dim iX As Integer = tArea.Left + 5
            Dim iY As Integer = tArea.Top + tArea.Height \ 2
            Using pArrow As New SolidBrush(cArrow)
                g.FillPolygon(pArrow, New Point() {New Point(iX, iY - 4), New Point(iX + 4, iY), New Point(iX, iY + 4)})
            End Using
        End Sub
#End Region

    End Class
End Namespace
