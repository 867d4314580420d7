Imports Esri.Apf.Apps.TaskAssistantSDK.Common

''' <summary>
''' The Style Manager dialog: lists the step styles, adds a custom style, changes a style's font
''' colour, font style and image, and removes a custom style. Each change is saved at once through
''' the StyleManager (custom styles file, SavedStyles or RemovedStyles, StylesUpdated), so the tree
''' redraws while the dialog is open. The default styles can be changed but not removed.
''' </summary>
Public Class frmStyleManager
    Inherits Form

    Private ReadOnly mpStyleManager As StyleManager
    ' True while the controls are filled from the selected style, so their events save nothing.
    Private mbLoading As Boolean

    Friend WithEvents lstStyles As New ListBox()
    Friend WithEvents picImage As New PictureBox()
    Friend WithEvents btnImage As New Button()
    Friend WithEvents btnFontColor As New Button()
    Friend WithEvents chkBold As New CheckBox()
    Friend WithEvents chkItalic As New CheckBox()
    Friend WithEvents chkUnderline As New CheckBox()
    Friend WithEvents btnRemove As New Button()
    Friend WithEvents lblName As New Label()
    Friend WithEvents txtName As New TextBox()
    Friend WithEvents btnAdd As New Button()
    Friend WithEvents btnClose As New Button()

    ''' <summary>
    ''' The dialog on the given style manager's styles.
    ''' </summary>
    Public Sub New(ByVal pStyleManager As StyleManager)
        Me.mpStyleManager = pStyleManager
        Me.InitializeComponent()
        Me.FillStyleList(Nothing)
    End Sub

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.lstStyles.SetBounds(12, 12, 170, 196)
        Me.picImage.SetBounds(194, 12, 20, 20)
        Me.picImage.SizeMode = PictureBoxSizeMode.CenterImage
        Me.picImage.BorderStyle = BorderStyle.FixedSingle
        Me.btnImage.SetBounds(220, 10, 100, 24)
        Me.btnImage.Text = "Image..."
        Me.btnFontColor.SetBounds(194, 44, 126, 24)
        Me.btnFontColor.Text = "Font colour..."
        Me.chkBold.SetBounds(194, 76, 126, 20)
        Me.chkBold.Text = "Bold"
        Me.chkItalic.SetBounds(194, 98, 126, 20)
        Me.chkItalic.Text = "Italic"
        Me.chkUnderline.SetBounds(194, 120, 126, 20)
        Me.chkUnderline.Text = "Underline"
        Me.btnRemove.SetBounds(194, 150, 126, 24)
        Me.btnRemove.Text = "Remove"
        Me.lblName.SetBounds(12, 214, 170, 18)
        Me.lblName.Text = "New style name:"
        Me.txtName.SetBounds(12, 234, 170, 24)
        Me.btnAdd.SetBounds(194, 232, 126, 24)
        Me.btnAdd.Text = "Add"
        Me.btnClose.SetBounds(194, 270, 126, 24)
        Me.btnClose.Text = "Close"
        Me.btnClose.DialogResult = DialogResult.OK
        Me.Controls.AddRange(New Control() {Me.lstStyles, Me.picImage, Me.btnImage, Me.btnFontColor, Me.chkBold, Me.chkItalic, Me.chkUnderline, Me.btnRemove, Me.lblName, Me.txtName, Me.btnAdd, Me.btnClose})
        Me.AcceptButton = Me.btnAdd
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New Size(334, 306)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Style Manager"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The style selected in the list, Nothing if none.
    ''' </summary>
    Private ReadOnly Property SelectedStyle As StepInfoStyle
        Get
            If Me.lstStyles.SelectedItem Is Nothing Then Return Nothing
            Return Me.mpStyleManager.FindStyle(CStr(Me.lstStyles.SelectedItem))
        End Get
    End Property

    ''' <summary>
    ''' Lists the style names and selects the given one (else the first).
    ''' </summary>
    Private Sub FillStyleList(ByVal sSelect As String)
        Me.lstStyles.Items.Clear()
        For Each pStyle As StepInfoStyle In Me.mpStyleManager.StepInfoStyles
            Me.lstStyles.Items.Add(pStyle.Name)
        Next
        If sSelect IsNot Nothing AndAlso Me.lstStyles.Items.Contains(sSelect) Then
            Me.lstStyles.SelectedItem = sSelect
        ElseIf Me.lstStyles.Items.Count > 0 Then
            Me.lstStyles.SelectedIndex = 0
        End If
        Me.ShowSelectedStyle()
    End Sub

    ''' <summary>
    ''' Shows the selected style's image and font style; only a custom style can be removed.
    ''' </summary>
    Private Sub ShowSelectedStyle()
        Dim pStyle As StepInfoStyle = Me.SelectedStyle
        Me.mbLoading = True
        Me.btnImage.Enabled = pStyle IsNot Nothing
        Me.btnFontColor.Enabled = pStyle IsNot Nothing
        Me.chkBold.Enabled = pStyle IsNot Nothing
        Me.chkItalic.Enabled = pStyle IsNot Nothing
        Me.chkUnderline.Enabled = pStyle IsNot Nothing
        Me.btnRemove.Enabled = pStyle IsNot Nothing AndAlso Not StyleManager.IsReservedStyleName(pStyle.Name)
        If pStyle IsNot Nothing Then
            Me.picImage.Image = pStyle.DefaultImage
            Me.chkBold.Checked = (pStyle.FontStyle And FontStyle.Bold) <> 0
            Me.chkItalic.Checked = (pStyle.FontStyle And FontStyle.Italic) <> 0
            Me.chkUnderline.Checked = (pStyle.FontStyle And FontStyle.Underline) <> 0
        End If
        Me.mbLoading = False
    End Sub

    Private Sub lstStyles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstStyles.SelectedIndexChanged
        Me.ShowSelectedStyle()
    End Sub

    ''' <summary>
    ''' Adds a custom style of the name typed, with no image of its own (its steps show the
    ''' default image of their place) until one is chosen. A name already used selects that style.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Dim sName As String = Me.txtName.Text.Trim()
        If sName = "" Then Exit Sub
        If Me.mpStyleManager.FindStyle(sName) Is Nothing Then
            Me.mpStyleManager.SaveStyle(New StepInfoStyle(sName, False))
        End If
        Me.txtName.Text = ""
        Me.FillStyleList(sName)
    End Sub

    ''' <summary>
    ''' Removes the selected custom style; its steps take the default style of their place.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        Dim pStyle As StepInfoStyle = Me.SelectedStyle
        If pStyle Is Nothing OrElse StyleManager.IsReservedStyleName(pStyle.Name) Then Exit Sub
        Me.mpStyleManager.RemoveStyle(pStyle)
        Me.FillStyleList(Nothing)
    End Sub

    ''' <summary>
    ''' Sets the selected style's image from a picture file, scaled to the tree's image size.
    ''' The open and selected images are dropped, so the new image shows in every state.
    ''' </summary>
    Private Sub btnImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImage.Click
        Dim pStyle As StepInfoStyle = Me.SelectedStyle
        Using dlg As New OpenFileDialog()
            dlg.Filter = "Images|*.png;*.bmp;*.gif;*.jpg;*.ico"
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Me.SetStyleImage(pStyle, dlg.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Gives the style the image of a picture file and saves it.
    ''' </summary>
    Friend Sub SetStyleImage(ByVal pStyle As StepInfoStyle, ByVal sFile As String)
        Using img As Image = Image.FromFile(sFile)
            pStyle.StateImage(StepInfoStyle.enumStyleImage.DefaultImage) = New Bitmap(img, Me.mpStyleManager.ImageList.ImageSize)
        End Using
        pStyle.StateImage(StepInfoStyle.enumStyleImage.OpenImage) = Nothing
        pStyle.StateImage(StepInfoStyle.enumStyleImage.SelectedImage) = Nothing
        Me.mpStyleManager.SaveStyle(pStyle)
        Me.ShowSelectedStyle()
    End Sub

    Private Sub btnFontColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFontColor.Click
        Dim pStyle As StepInfoStyle = Me.SelectedStyle
        Using dlg As New ColorDialog()
            dlg.Color = pStyle.FontColor
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            pStyle.FontColor = dlg.Color
        End Using
        Me.mpStyleManager.SaveStyle(pStyle)
    End Sub

    ''' <summary>
    ''' Bold, Italic and Underline make the selected style's font style.
    ''' </summary>
    Private Sub chkFontStyle_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkBold.CheckedChanged, chkItalic.CheckedChanged, chkUnderline.CheckedChanged
        If Me.mbLoading Then Exit Sub
        Dim pStyle As StepInfoStyle = Me.SelectedStyle
        Dim eStyle As FontStyle = FontStyle.Regular
        If Me.chkBold.Checked Then eStyle = eStyle Or FontStyle.Bold
        If Me.chkItalic.Checked Then eStyle = eStyle Or FontStyle.Italic
        If Me.chkUnderline.Checked Then eStyle = eStyle Or FontStyle.Underline
        pStyle.FontStyle = eStyle
        Me.mpStyleManager.SaveStyle(pStyle)
    End Sub

End Class
