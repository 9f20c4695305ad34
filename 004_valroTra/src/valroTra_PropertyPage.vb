' A COM-registered property page that builds its designer layout when constructed.
Imports ObroVik.MSO

<System.Runtime.InteropServices.Guid("5FC8E838-0236-459F-BF8D-4C4D90802E60"), System.Runtime.InteropServices.ProgId("valroTra.valroTra_PropertyPage")> _
Public Class valroTra_PropertyPage
    Inherits ObroVik.MSO.OBDELIXOlPropertyPage

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
