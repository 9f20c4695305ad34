''' <summary>
''' Lets the user view and change the stored country dialling code. The language object is fetched
''' from the add-in's current instance when the form is built. Load uses it for the captions and
''' tooltip text, then copies modSettings.DiallingCode into the text box. The save button writes the
''' box back and closes the form.
''' </summary>
Public Class frmSMS_Config
    '************************************************************
    'ObroVik objects
    Private objLang As clsLanguages = (CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn)).objLang
    '************************************************************

    Private Sub frmSMS_Config_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        '************************************************************
        'control text
        Me.Text = objLang.garnovexSMS.TXT0010
        btnSpeichern.Text = objLang.garnovexSMS.TXT0011
        lblLandesvorwahl.Text = objLang.garnovexSMS.TXT0012
        '************************************************************

        '************************************************************
        'Tooltip
        Dim objInfoTip As New System.Windows.Forms.ToolTip
        ' The tooltip is attached to the picture beside the dialling-code box, so hovering that
        ' icon shows the help text.
        objInfoTip.ToolTipTitle = objLang.garnovexSMS.TXT0020
        objInfoTip.ToolTipIcon = ToolTipIcon.Info
        objInfoTip.SetToolTip(picLandesvorwahl, objLang.garnovexSMS.TXT0021)
        '************************************************************

        'get settings
        txtLandesvorwahl.Text = modSettings.DiallingCode
    End Sub

    ''' <summary>
    ''' This is the only place the setting is written, so closing the form any other way keeps the
    ''' old code.
    ''' </summary>
    Private Sub btnSpeichern_Click(sender As System.Object, e As System.EventArgs) Handles btnSpeichern.Click
        'save settings
        modSettings.DiallingCode = txtLandesvorwahl.Text
        ' The text is stored exactly as typed, so an empty box saves an empty dialling code.
        Me.Close()
    End Sub
End Class
