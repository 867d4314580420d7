' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' The About box of an application: a header with an image and a title, the application's
    ''' name, the product, version and copyright of the assembly it is given, a text, and OK.
    ''' </summary>
    Public Class BaseAboutDialog
        Inherits Form

        Private ReadOnly mpnlHeader As New Panel()
        Private ReadOnly mpicHeader As New PictureBox()
        Private ReadOnly mlblTitle As New Label()
        Private ReadOnly mlblApplicationName As New Label()
        Private ReadOnly mlblProduct As New Label()
        Private ReadOnly mtxtText As New TextBox()
        Private ReadOnly mbtnOK As New Button()

        ''' <summary>
        ''' Fills the product lines from the assembly's product, version and copyright.
        ''' </summary>
        Public Sub New(ByVal asm As Assembly)
            MyBase.New()
            Me.InitializeComponent()
            Me.mlblProduct.Text = ProductInfo(asm)
        End Sub

        Private Sub InitializeComponent()
            Me.SuspendLayout()
            Me.mpnlHeader.SuspendLayout()

            Me.mpicHeader.Location = New Point(12, 12)
            Me.mpicHeader.Size = New Size(32, 32)
            Me.mpicHeader.SizeMode = PictureBoxSizeMode.CenterImage

            Me.mlblTitle.Location = New Point(56, 12)
            Me.mlblTitle.Size = New Size(324, 32)
            Me.mlblTitle.TextAlign = ContentAlignment.MiddleLeft
            Me.mlblTitle.Font = New Font(Me.Font.FontFamily, 12.0!, FontStyle.Bold)

            Me.mpnlHeader.BackColor = SystemColors.Window
            Me.mpnlHeader.Dock = DockStyle.Top
            Me.mpnlHeader.Height = 56
            Me.mpnlHeader.Controls.Add(Me.mpicHeader)
            Me.mpnlHeader.Controls.Add(Me.mlblTitle)

            Me.mlblApplicationName.Location = New Point(12, 68)
            Me.mlblApplicationName.Size = New Size(368, 18)
            Me.mlblApplicationName.Font = New Font(Me.Font, FontStyle.Bold)

            Me.mlblProduct.Location = New Point(12, 90)
            Me.mlblProduct.Size = New Size(368, 36)

            Me.mtxtText.Location = New Point(12, 130)
            Me.mtxtText.Size = New Size(368, 100)
            Me.mtxtText.Multiline = True
            Me.mtxtText.ReadOnly = True
            Me.mtxtText.ScrollBars = ScrollBars.Vertical
            Me.mtxtText.TabStop = False

            Me.mbtnOK.Text = "OK"
            Me.mbtnOK.Location = New Point(305, 240)
            Me.mbtnOK.Size = New Size(75, 23)
            Me.mbtnOK.DialogResult = DialogResult.OK

            Me.ClientSize = New Size(392, 275)
            Me.Controls.Add(Me.mpnlHeader)
            Me.Controls.Add(Me.mlblApplicationName)
            Me.Controls.Add(Me.mlblProduct)
            Me.Controls.Add(Me.mtxtText)
            Me.Controls.Add(Me.mbtnOK)
            Me.AcceptButton = Me.mbtnOK
            Me.CancelButton = Me.mbtnOK
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.ShowIcon = False

            Me.mpnlHeader.ResumeLayout(False)
            Me.ResumeLayout(False)
        End Sub

        ''' <summary>
        ''' "Product Version" and the copyright on the next line, from the assembly's attributes
        ''' (its name when it has no product).
        ''' </summary>
        Private Shared Function ProductInfo(ByVal asm As Assembly) As String
            Dim sProduct As String = asm.GetName().Name
            Dim pProduct As AssemblyProductAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyProductAttribute)), AssemblyProductAttribute)
            If pProduct IsNot Nothing AndAlso pProduct.Product.Length > 0 Then sProduct = pProduct.Product
            Dim sInfo As String = sProduct & " " & asm.GetName().Version.ToString()
            Dim pCopyright As AssemblyCopyrightAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute)
            If pCopyright IsNot Nothing Then sInfo &= vbCrLf & pCopyright.Copyright
            Return sInfo
        End Function

        ''' <summary>
        ''' The title in the header, also the window's caption.
        ''' </summary>
        Public Property AboutTitle As String
            Get
                Return Me.mlblTitle.Text
            End Get
            Set(ByVal value As String)
                Me.mlblTitle.Text = value
                Me.Text = value
            End Set
        End Property

        ''' <summary>
        ''' The application's name, under the header.
        ''' </summary>
        Public Property AboutApplicationName As String
            Get
                Return Me.mlblApplicationName.Text
            End Get
            Set(ByVal value As String)
                Me.mlblApplicationName.Text = value
            End Set
        End Property

        ''' <summary>
        ''' The text in the box under the product lines.
        ''' </summary>
        Public Property AboutText As String
            Get
                Return Me.mtxtText.Text
            End Get
            Set(ByVal value As String)
                Me.mtxtText.Text = value
            End Set
        End Property

        ''' <summary>
        ''' The image at the left of the header.
        ''' </summary>
        Public Property AboutHeaderImage As Image
            Get
                Return Me.mpicHeader.Image
            End Get
            Set(ByVal value As Image)
                Me.mpicHeader.Image = value
            End Set
        End Property

    End Class
End Namespace
