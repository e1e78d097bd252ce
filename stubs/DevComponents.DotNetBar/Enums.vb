' Stands in for the DevComponents.DotNetBar enums the designers set (only the members they use).
Public Enum eButtonColor
    Flat
    BlueOrb
    BlueWithBackground
    Office2007WithBackground
    OrangeWithBackground
    Magenta
    MagentaWithBackground
End Enum

Public Enum eTooltipColor
    [System]
    Blue
    Yellow
    Lemon
    Solar
End Enum

Public Enum eDotNetBarStyle
    Office2007
    Office2010
    StyleManagerControlled
End Enum

Public Enum eCornerType
    Square
End Enum

Public Enum eImagePosition
    Top
End Enum

<Flags> Public Enum eBorderSide
    Left = 1
    Right = 2
    Top = 4
    Bottom = 8
End Enum

Public Enum eBorderType
    SingleLine
End Enum

Public Enum eTabLayoutType
    FixedWithNavigationBox
    SingleLineFit
End Enum

Public Enum eCategorizeMode
    NonCategorized
End Enum

Public Enum eButtonStyle
    ImageAndText
End Enum
