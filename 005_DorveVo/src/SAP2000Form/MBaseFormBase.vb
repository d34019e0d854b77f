Option Strict Off
Option Explicit On

Namespace MBase
    ''' <summary>
    ''' Stands in for the base form class of the host's form library that SAP2000Form.sap2000form
    ''' derives from: a plain Windows form.
    ''' </summary>
    Public Class FormBase
        Inherits System.Windows.Forms.Form
    End Class
End Namespace
