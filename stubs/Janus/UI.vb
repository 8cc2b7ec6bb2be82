' Stand-in for the Janus controls, written for this project: a small replacement on standard WinForms controls, not the vendor's code.
Namespace Janus.Windows.UI

    Public Enum AlphaMode
        Opaque
        Transparent
        Semitransparent
    End Enum
    Public Enum Appearance
        Office3D
        FlatBorderless
    End Enum
    Public Enum BackgroundGradientMode
        None
        ForwardDiagonal
    End Enum
    Public Enum BackgroundImageDrawMode
        Tile = 1 ' 0 (unnamed) = the control's own BackgroundImageLayout
    End Enum

    ''' <summary>Colours and modes of one visual state; the owning control reads them when painting.</summary>
    Public Class UIFormatStyle
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property BackColorAlphaMode As AlphaMode
        Public Property ForeColorAlphaMode As AlphaMode
        Public Property BackgroundGradientMode As BackgroundGradientMode
        Public Property BackgroundImageDrawMode As BackgroundImageDrawMode
        Public Property Alpha As Integer
    End Class

    Public Class UIStateStyles
        Public ReadOnly Property FormatStyle As New UIFormatStyle
        Public ReadOnly Property HotFormatStyle As New UIFormatStyle
        Public ReadOnly Property PressedFormatStyle As New UIFormatStyle
        Public ReadOnly Property SelectedFormatStyle As New UIFormatStyle
        Public ReadOnly Property DisabledFormatStyle As New UIFormatStyle
    End Class

End Namespace
