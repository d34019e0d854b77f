Namespace SAP2000Form
<System.Runtime.InteropServices.ComVisible(true)> _
Public Structure S_SteelColors
''' <summary>
''' nRatios is stored apart from the array lengths. Keep it in step with RatioValues and RatioColors
''' whenever either array is resized.
''' </summary>
Public nRatios As Int32
    ' number of ranges
Public RatioValues() As Double
    ' interval criteria
Public RatioColors() As Int32
    ' contains mapped color from SAPSteel.ini file
Public NonSteelColor As Int32
    ' stores color of unhandled frames
Public NotCalcColor As Int32
    ' stores color of frame whose steel checks are not done
End Structure
End Namespace
