''' <summary>
''' Names docking places: DockLocation numbers a single place 1 to 5, while the flag enums give each
''' place its own bit, so Bottom is 3 in one and 4 in the others.
''' </summary>
Public Enum DockLocation As Byte
    Top = 1
    Left = 2
    Bottom = 3
    Right = 4
    Floating = 5
End Enum

<Flags()> Public Enum AllowedDockLocation As Byte
    Top = 1
    Left = 2
    Bottom = 4
    Right = 8
    Floating = 16
End Enum

<Flags()> Public Enum AllowedBorders
    None = 0
    Top = AllowedDockLocation.Top
    Left = AllowedDockLocation.Left
    Bottom = AllowedDockLocation.Bottom
    Right = AllowedDockLocation.Right
    ''' <summary>
    ''' All is 15, the four edge bits without Floating.
    ''' </summary>
    All = AllowedDockLocation.Top Or AllowedDockLocation.Left Or AllowedDockLocation.Bottom Or AllowedDockLocation.Right
End Enum
