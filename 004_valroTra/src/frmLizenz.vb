''' <summary>
''' The licence editor: ucLizenz in edit mode, where the fields are editable and a click on a module
''' row switches its licence. A licence file can be opened, changed and saved. OutlookAddIn opens this
''' window only on the machine and for the user it checks.
''' </summary>
Public Class frmLizenz

    Private objLang As clsLanguages = clsLanguages.LoadXML(Language)

    Private Sub frmLizenz_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Text = strMessagesBoxCaption & " - " & objLang.General.TXT0002
        btnLaden.Text = objLang.General.TXT0011
        ucLizenz1.SetEditMode()
    End Sub

    Private Sub btnLaden_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLaden.Click
        Using dlg As New OpenFileDialog
            dlg.Title = objLang.General.TXT0009
            If dlg.ShowDialog(Me) = DialogResult.OK Then ucLizenz1.LoadLicense(dlg.FileName)
        End Using
    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSpeichern.Click
        Using dlg As New SaveFileDialog
            dlg.Title = objLang.General.TXT0009
            If dlg.ShowDialog(Me) = DialogResult.OK Then ucLizenz1.SaveLicense(dlg.FileName)
        End Using
    End Sub

End Class
