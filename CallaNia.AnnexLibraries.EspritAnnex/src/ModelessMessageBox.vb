''' <summary>
''' A message box that stays open beside the host window while the user goes on working.
''' </summary>
Public Class ModelessMessageBox
    Inherits System.Windows.Forms.Form
End Class
