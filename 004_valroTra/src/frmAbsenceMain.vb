''' <summary>
''' Hosts a calendar control and a statistic control and shows one at a time. On load both controls
''' receive this form as their parent. When the form is shown, it reopens the view saved in
''' modSettings. Each switch method saves its view name back to the settings and refreshes its
''' control only on its first call.
''' </summary>
Public Class frmAbsenceMain

    Private objLang As clsLanguages = CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang
    Private objWaiting As New clsWaiting

    Private Sub frmAbsenceMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ucAbsenceCalendar.SetParentForm(Me)
        ucAbsenceStatistic.SetParentForm(Me)


    End Sub

    Private Sub frmAbsenceMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' ToLower makes the match case-insensitive, so any other stored value, including an empty
        ' one, opens the calendar.
        If modSettings.LastView_garnovexAbsence.ToLower = "statistic" Then
            Call ShowStatistic()
        Else
            Call ShowCalendar()
        End If

    End Sub


    Friend Sub ShowCalendar()
        ' Static keeps this flag for the form instance across calls, so GeneralRefresh runs only
        ' when the calendar is first shown.
        Static FirstCallTMP As Boolean = True

        Try

            Me.Text = "garnovexAbsence " & objLang.garnovexAbsence.TXT0019
            ucAbsenceStatistic.Visible = False
            ucAbsenceCalendar.Visible = True


            modSettings.LastView_garnovexAbsence = "Calendar"

            If FirstCallTMP = True Then
                ucAbsenceCalendar.GeneralRefresh()
            End If
        Catch ex As Exception
            Call modHelperFunctions.HandleExeption(ex)

        Finally
            ' The flag is cleared in Finally, so a failed first refresh is not retried.
            FirstCallTMP = False
        End Try

    End Sub


    Friend Sub ShowStatistic()
        Static FirstCallTMP As Boolean = True

        Try

            Me.Text = "garnovexAbsence " & objLang.garnovexAbsence.TXT0095


            ucAbsenceCalendar.Visible = False
            ucAbsenceStatistic.Visible = True

            ' Runs on every switch to the statistic view, before the one-time refresh.
            ucAbsenceStatistic.SetFirstCall()

            modSettings.LastView_garnovexAbsence = "Statistic"

            If FirstCallTMP = True Then
                ucAbsenceStatistic.GeneralRefresh()
            End If
        Catch ex As Exception
            Call modHelperFunctions.HandleExeption(ex)

        Finally
            FirstCallTMP = False
        End Try

    End Sub


End Class
