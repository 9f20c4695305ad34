Imports Microsoft.Office.Interop
Imports ObroVik.MSO

''' <summary>
''' Shows the error report that HandleExeption builds. On closing it asks (General.TXT0034) whether
''' the report may be mailed to the support address, and sends it through Outlook if so.
''' </summary>
Public Class frmErrorMessage

    Private Const strSupportAddress As String = "exception@support.example"

    Private objLang As clsLanguages

    Public Sub New()
        InitializeComponent()
        If OBDELIXAddinModule.CurrentInstance Is Nothing Then
            objLang = New clsLanguages
        Else
            objLang = DirectCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
        End If
        Me.Text = strMessagesBoxCaption
    End Sub

    Public Property MessageText As String
        Get
            Return txtMessage.Text
        End Get
        Set(value As String)
            txtMessage.Text = value
            txtMessage.Select(0, 0)
        End Set
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If MessageBox.Show(objLang.General.TXT0034, strMessagesBoxCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            SendReport()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Mails the report the way the add-in sends its other mails. A failure is not reported again,
    ''' since that would open this window once more.
    ''' </summary>
    Private Sub SendReport()
        Try
            Dim olApp As Outlook.Application = DirectCast(DirectCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            Dim olMail As Outlook.MailItem = DirectCast(olApp.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
            Dim objSafeMail As Global.Redemption.SafeMailItem = Redemption.RedemptionLoader.new_SafeMailItem()

            olMail.Subject = strMessagesBoxCaption & " - Exception"
            olMail.BodyFormat = Outlook.OlBodyFormat.olFormatPlain
            objSafeMail.Item = olMail
            objSafeMail.Recipients.Add(strSupportAddress)
            objSafeMail.Body = MessageText
            objSafeMail.Send()
        Catch ex As Exception
        End Try
    End Sub

End Class
