' Lists four curve discretization levels, numbered 1 to 4 from section through coarse.
Option Explicit On
Public Enum EnuCURVEDISCRETIZATION
    CURVEDISCRETIZATION_SECTION = 1
    CURVEDISCRETIZATION_FINE = 2
    CURVEDISCRETIZATION_MEDIUM = 3
    CURVEDISCRETIZATION_COARSE = 4
End Enum
