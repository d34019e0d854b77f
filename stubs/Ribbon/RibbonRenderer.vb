' Stands in for the ribbon control library ZENLELIXRibbon (written CSIRibbon in 005_DorveVo): the renderer,
' its colour tables (blue, silver, black) and the enumerations the project uses.

Public Enum RibbonButtonStyle
    Normal
    DropDown
    SplitDropDown
End Enum

Public Enum RibbonArrowDirection
    Up
    Down
    Right
    Left
End Enum

Public Enum RibbonElementSizeMode
    None
    Overflow
    Compact
    Medium
    Large
    DropDown
End Enum

Public Enum RibbonWindowMode
    InsideWindow
    NonClientAreaCustomDrawn
    NonClientAreaGlass
    Glassed
End Enum

Public Enum AltKeyDisplayStages
    None
    TabKeys
    ItemKeys
End Enum

''' <summary>The colours the ribbon paints with; the default table is the blue scheme.</summary>
Public Class RibbonProfesionalRendererColorTable
    ''' <summary>
    ''' This stub's table keeps only a dozen colours; the library's table has many more, one per
    ''' painted part.
    ''' </summary>
    Public RibbonBackground As Color = Color.FromArgb(191, 219, 255)
    Public TabActiveBack As Color = Color.FromArgb(227, 239, 255)
    Public TabActiveText As Color = Color.FromArgb(21, 66, 139)
    Public TabText As Color = Color.FromArgb(21, 66, 139)
    Public PanelBackground As Color = Color.FromArgb(219, 231, 247)
    Public PanelLightBorder As Color = Color.FromArgb(255, 255, 255)
    Public PanelDarkBorder As Color = Color.FromArgb(141, 178, 227)
    Public PanelText As Color = Color.FromArgb(21, 66, 139)
    Public FormText As Color = Color.FromArgb(21, 66, 139)
    Public ButtonCheckedBack As Color = Color.FromArgb(255, 213, 140)
    Public ButtonHoverBack As Color = Color.FromArgb(255, 240, 190)
    Public DisabledText As Color = Color.FromArgb(141, 141, 141)
End Class

Public Class RibbonProfesionalRendererColorTableSilver
    Inherits RibbonProfesionalRendererColorTable
    Public Sub New()
        RibbonBackground = Color.FromArgb(208, 212, 221)
        TabActiveBack = Color.FromArgb(240, 241, 245)
        TabActiveText = Color.FromArgb(76, 83, 92)
        TabText = Color.FromArgb(76, 83, 92)
        PanelBackground = Color.FromArgb(226, 229, 236)
        PanelDarkBorder = Color.FromArgb(164, 170, 181)
        PanelText = Color.FromArgb(76, 83, 92)
        FormText = Color.FromArgb(76, 83, 92)
    End Sub
End Class

Public Class RibbonProfesionalRendererColorTableBlack
    Inherits RibbonProfesionalRendererColorTable
    Public Sub New()
        RibbonBackground = Color.FromArgb(83, 83, 83)
        TabActiveBack = Color.FromArgb(201, 201, 201)
        TabActiveText = Color.Black
        TabText = Color.White
        PanelBackground = Color.FromArgb(190, 190, 190)
        PanelLightBorder = Color.FromArgb(220, 220, 220)
        PanelDarkBorder = Color.FromArgb(100, 100, 100)
        PanelText = Color.Black
        FormText = Color.White
    End Sub
End Class

''' <summary>Holds the colour table the ribbon is painted with.</summary>
Public Class RibbonProfessionalRenderer
    ''' <summary>
    ''' This stub's renderer only holds the table and paints nothing; the library's renderer draws
    ''' the ribbon with it.
    ''' </summary>
    Private m_ColorTable As RibbonProfesionalRendererColorTable = New RibbonProfesionalRendererColorTable()
    Friend m_Owner As Ribbon

    Public Property ColorTable As RibbonProfesionalRendererColorTable
        Get
            Return m_ColorTable
        End Get
        Set(value As RibbonProfesionalRendererColorTable)
            m_ColorTable = value
            If m_Owner IsNot Nothing Then m_Owner.RequestRepaint()
        End Set
    End Property
End Class
