' Stands in for the host's form library (MBase): the base form class FormBase that
' SAP2000Form.sap2000form derives from, here a plain Windows form.
Public Class FormBase
    Inherits System.Windows.Forms.Form
End Class
