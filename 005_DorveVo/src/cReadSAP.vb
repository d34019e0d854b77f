' Declares one shared Boolean function over a request type, a count and doubles.
Option Strict Off
Option Explicit On
Public Class cReadSAP
    Public Shared Function ReadFrameDispAllOne(ByVal r As Integer, ByVal requesttype As Integer, ByVal NumRDs As Integer, ByVal RD() As Double, ByVal IsLocal As Boolean) As Boolean
    End Function
End Class
