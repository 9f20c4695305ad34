' Both kinds of window come from CreateWindow. The waiting window is modeless and kept in the
' shared _window until HideWaitingInfo disposes it. ShowWaitingInfo clears any earlier window
' first, so at most one is held. Each licence notice is a separate modal window that a timer
' closes, so its caller resumes only after NoticeSeconds.
Imports ObroVik.MSO

''' <summary>
''' Notices for the user. ShowWaitingInfo puts up a small window while a view loads, and
''' HideWaitingInfo takes it down again. The licence notices are modal and close themselves after
''' NoticeSeconds, so the work that follows them is held up for that time.
''' </summary>
Public Class clsWaiting

    Public Enum WaitingInfoType
        LoadingCalender
        LoadingStatistic
    End Enum

    Private Const NoticeSeconds As Integer = 5

    ''' <summary>
    ''' The window of ShowWaitingInfo while it is shown, else Nothing.
    ''' </summary>
    Private Shared _window As Form = Nothing

    ''' <summary>
    ''' Without a running add-in instance, e.g. outside Outlook, a fresh clsLanguages is made on
    ''' each call; otherwise the add-in's loaded language is reused.
    ''' </summary>
    Private Shared Function GetLanguage() As clsLanguages
        If OBDELIXAddinModule.CurrentInstance Is Nothing Then Return New clsLanguages
        Return DirectCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
    End Function

    Public Shared Sub ShowWaitingInfo(ByVal t As WaitingInfoType)
        Dim objLang As clsLanguages = GetLanguage()
        Dim strText As String

        ' LoadingCalender selects TXT0105; every other value, including LoadingStatistic, falls
        ' through to TXT0104.
        If t = WaitingInfoType.LoadingCalender Then
            strText = objLang.garnovexAbsence.TXT0105
        Else
            strText = objLang.garnovexAbsence.TXT0104
        End If

        ' Without this, a second ShowWaitingInfo would overwrite _window and leave the earlier
        ' window open and undisposed.
        HideWaitingInfo()
        _window = CreateWindow(strText & vbCrLf & vbCrLf & objLang.garnovexAbsence.TXT0106)
        _window.Show()
        ' Show alone paints only when the message loop runs again. Refresh draws the text now,
        ' while the caller goes on loading on the same thread.
        _window.Refresh()
    End Sub

    Public Shared Sub HideWaitingInfo()
        ' Calling this when nothing is shown, or twice in a row, does nothing.
        If _window Is Nothing Then Exit Sub
        _window.Close()
        _window.Dispose()
        _window = Nothing
    End Sub

    Public Shared Sub ShowWaitingInfo_ExpiryDate()
        Dim objLang As clsLanguages = GetLanguage()
        ShowNotice(objLang.General.TXT0027 & vbCrLf & vbCrLf & objLang.General.TXT0028)
    End Sub

    Public Shared Sub ShowWaitingInfo_LicenseForOtherVersion(ByVal currentVersion As String, ByVal licensedVersion As String)
        Dim objLang As clsLanguages = GetLanguage()
        ShowNotice(objLang.General.TXT0032.Replace("1%", currentVersion).Replace("2%", licensedVersion) & vbCrLf & vbCrLf & objLang.General.TXT0033)
    End Sub

    Public Shared Sub ShowWaitingInfo_garnovexAbsence_NoValidLicense(ByVal maxPersons As Integer)
        Dim objLang As clsLanguages = GetLanguage()
        ShowNotice(objLang.garnovexAbsence.TXT0107 & vbCrLf & objLang.garnovexAbsence.TXT0108 & vbCrLf & vbCrLf &
                   objLang.garnovexAbsence.TXT0110.Replace("%1", CStr(maxPersons)) & vbCrLf & vbCrLf & objLang.garnovexAbsence.TXT0106)
    End Sub

    Public Shared Sub ShowWaitingInfo_garnovexAbsence_ToMuchPersons(ByVal maxPersons As Integer)
        Dim objLang As clsLanguages = GetLanguage()
        ShowNotice(objLang.garnovexAbsence.TXT0109 & vbCrLf & vbCrLf &
                   objLang.garnovexAbsence.TXT0110.Replace("%1", CStr(maxPersons)) & vbCrLf & vbCrLf & objLang.garnovexAbsence.TXT0106)
    End Sub

    ''' <summary>
    ''' The person list of the times view is the one of Resource1, which stays empty.
    ''' </summary>
    Public Shared Sub ShowWaitingInfo_garnovexTimeCatcher_NoValidLicense()
        Dim objLang As clsLanguages = GetLanguage()
        ShowNotice(objLang.garnovexTimeCatcher.TXT0074 & vbCrLf & objLang.garnovexTimeCatcher.TXT0075 & vbCrLf & vbCrLf &
                   objLang.garnovexTimeCatcher.TXT0077.Replace("%1", Resource1_Name) & vbCrLf & vbCrLf & objLang.garnovexTimeCatcher.TXT0073)
    End Sub

    Public Shared Sub ShowWaitingInfo_garnovexTimeCatcher_ToMuchPersons()
        Dim objLang As clsLanguages = GetLanguage()
        ShowNotice(objLang.garnovexTimeCatcher.TXT0076 & vbCrLf & vbCrLf &
                   objLang.garnovexTimeCatcher.TXT0077.Replace("%1", Resource1_Name) & vbCrLf & vbCrLf & objLang.garnovexTimeCatcher.TXT0073)
    End Sub

    Private Shared Sub ShowNotice(ByVal text As String)
        Dim frm As Form = CreateWindow(text)
        Dim tmr As New System.Windows.Forms.Timer

        ' 5 seconds become the 5000 milliseconds that Timer.Interval expects.
        tmr.Interval = NoticeSeconds * 1000
        ' A Forms timer ticks on the UI thread inside ShowDialog's modal loop, so this Close ends
        ' ShowDialog.
        AddHandler tmr.Tick, Sub() frm.Close()
        tmr.Start()
        frm.ShowDialog()
        ' A form closed after ShowDialog is not disposed by Close, so the timer and form are
        ' released here.
        tmr.Dispose()
        frm.Dispose()
    End Sub

    Private Shared Function CreateWindow(ByVal text As String) As Form
        Dim frm As New Form
        Dim lbl As New Label

        lbl.Dock = DockStyle.Fill
        lbl.Font = New System.Drawing.Font("Arial", 9.0!)
        lbl.Padding = New Padding(12)
        lbl.TextAlign = ContentAlignment.MiddleCenter
        lbl.Text = text

        frm.BackColor = Color.FromArgb(227, 239, 255)
        frm.ClientSize = New Size(400, 150)
        ' With no control box on a tool window there is no close button, so the window goes away
        ' through HideWaitingInfo or the notice timer.
        frm.ControlBox = False
        frm.FormBorderStyle = FormBorderStyle.FixedToolWindow
        frm.ShowInTaskbar = False
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.Text = strMessagesBoxCaption
        frm.TopMost = True
        frm.Controls.Add(lbl)

        Return frm
    End Function

End Class
