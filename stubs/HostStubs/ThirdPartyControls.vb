' Stand-ins for two third-party WinForms controls the dialogs use: MyXPButton (a styled button) and
' ExtendedDotNET's Panel (a styled panel). They keep the designer's properties and draw as the
' standard Button and Panel do.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace MyXPButton

    Public Class emunType
        Public Enum BtnShape
            Rectangle
            Ellipse
        End Enum

        Public Enum XPStyle
            [Default]
            DefaultStyle
            Normal
            Silver
            SilverColor
            SilverRegular
            SilverStyle
            VS2005
        End Enum
    End Class

    Public Class MyXPButton
        Inherits Button

        Public Property AdjustImageLocation As Point
        Public Property BtnShape As emunType.BtnShape
        Public Property BtnStyle As emunType.XPStyle
        Public Property ButtonColorA As Color
        Public Property ButtonColorB As Color
    End Class

End Namespace

Namespace ExtendedDotNET.Controls

    Public Enum BorderStyle
        Normal
        AquaBlue
        Office2003
        OldBorder
        Rectangle
        Standard
    End Enum

End Namespace

Namespace ExtendedDotNET.Controls.Panels

    Public Class Panel
        Inherits System.Windows.Forms.Panel

        Public Property Border As Boolean
        Public Property BorderColor As Color
        Public Property BorderWidth As Integer
        Public Property Caption As Boolean
        Public Property CaptionBeginColor As Color
        Public Property CaptionEndColor As Color
        Public Property CaptionGradientDirection As LinearGradientMode
        Public Property CaptionHeight As Integer
        Public Property CaptionText As String
        Public Property CaptionTextAlignment As StringAlignment
        Public Property CaptionTextColor As Color
        Public Property GradientDirection As LinearGradientMode
        Public Property GradientEnd As Color
        Public Property GradientStart As Color
        Public Property IconVisible As Boolean
        Public Property PanelIcon As Image
        Public Property Style As BorderStyle
        Public Property TextAntialias As Boolean
    End Class

End Namespace
