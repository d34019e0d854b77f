Option Strict Off
Option Explicit On

Namespace SAP2000Form
Partial Public Class sap2000form
	Inherits MBase.FormBase
End Class
End Namespace
