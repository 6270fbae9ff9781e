' Stand-in for the FontAwesome.Sharp package, which NuGet does not serve here. It holds only the
' members that the program's designers use. The icon font is not here either: each IconChar is a
' look-alike character of the machine's own fonts, drawn in IconColor at IconSize and turned by
' Rotation into the button's Image.

Public Enum IconChar
    None = 0
    Bars = &H2630
    Minus = &H2212
    Link = &H26AD
    ArrowAltCircleDown = &H2B07
    TimesCircle = &H2297
End Enum

Public Enum FlipOrientation
    Normal = 0
End Enum

Public Class IconButton
    Inherits Button

    Private varIconChar As IconChar = IconChar.None
    Private varIconColor As Color = Color.Black
    Private varIconSize As Integer = 48
    Private varRotation As Double = 0

    Public Property IconChar As IconChar
        Get
            Return varIconChar
        End Get
        Set(value As IconChar)
            varIconChar = value
            DesenhaIcone()
        End Set
    End Property

    Public Property IconColor As Color
        Get
            Return varIconColor
        End Get
        Set(value As Color)
            varIconColor = value
            DesenhaIcone()
        End Set
    End Property

    Public Property IconSize As Integer
        Get
            Return varIconSize
        End Get
        Set(value As Integer)
            varIconSize = value
            DesenhaIcone()
        End Set
    End Property

    Public Property Rotation As Double
        Get
            Return varRotation
        End Get
        Set(value As Double)
            varRotation = value
            DesenhaIcone()
        End Set
    End Property

    ' Normal is the only orientation: the icon is drawn as it is.
    Public Property Flip As FlipOrientation = FlipOrientation.Normal

    Private Sub DesenhaIcone()
        If varIconChar = IconChar.None Or varIconSize < 1 Then
            Image = Nothing
            Return
        End If
        Dim varImagem As New Bitmap(varIconSize, varIconSize)
        Using g As Graphics = Graphics.FromImage(varImagem),
              varFonte As New Font("DejaVu Sans", varIconSize * 0.75F, GraphicsUnit.Pixel),
              varPincel As New SolidBrush(varIconColor),
              varFormato As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            g.TranslateTransform(varIconSize / 2.0F, varIconSize / 2.0F)
            g.RotateTransform(CSng(varRotation))
            g.DrawString(ChrW(varIconChar), varFonte, varPincel, 0, 0, varFormato)
        End Using
        Image = varImagem
    End Sub
End Class
