''' <summary>
''' Declares an empty public class; this declaration adds no members or behavior.
''' </summary>
Public Class frmValroTra_PropertyPage

End Class
