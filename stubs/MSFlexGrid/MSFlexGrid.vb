' Stands in for the MSFlexGrid ActiveX control's type (MSFlexGridLib.MSFlexGrid); the program
' names it only as a parameter type.
Imports System.Windows.Forms

Public Class MSFlexGrid
    Inherits Control
End Class
