' Stand-in for DevComponents DotNetBar, which no registry serves: plain WinForms controls with only the
' members that elmeTra's designer file sets. The styling values are kept and not drawn.
Namespace DevComponents.DotNetBar

    ''' <summary>
    ''' Only StyleManagerControlled is defined here, while DotNetBar's eDotNetBarStyle offers many
    ''' more styles, such as Office2007.
    ''' </summary>
    Public Enum eDotNetBarStyle
        StyleManagerControlled
    End Enum

    Public Enum eColorSchemePart
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
    End Enum

    Public Enum eBorderType
        SingleLine
    End Enum

    ''' <summary>
    ''' Only OrangeWithBackground exists here; DotNetBar's eButtonColor has many colour tables.
    ''' </summary>
    Public Enum eButtonColor
        OrangeWithBackground
    End Enum

    Public Class OfficeForm
        Inherits Form
        Public Property EnableGlass As Boolean
    End Class

    Public Class ColorEx
        Public Property ColorSchemePart As eColorSchemePart
    End Class

    Public Class ItemStyle
        Public Property Alignment As StringAlignment
        Public ReadOnly Property BackColor1 As New ColorEx
        Public ReadOnly Property BackColor2 As New ColorEx
        Public ReadOnly Property BorderColor As New ColorEx
        Public ReadOnly Property ForeColor As New ColorEx
        Public Property Border As eBorderType
        Public Property GradientAngle As Integer
    End Class

    Public Class PanelEx
        Inherits Panel
        Public Property CanvasColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property DisabledBackColor As Color
        Public ReadOnly Property Style As New ItemStyle
    End Class

    Public Class ButtonX
        Inherits Button
        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
        Public Property Symbol As String
        Public Property SymbolColor As Color
        Public Property SymbolSize As Single
    End Class

End Namespace
