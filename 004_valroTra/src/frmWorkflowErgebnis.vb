' Shows whether a workflow application was approved or rejected, and updates the linked calendar
' appointment to match. On Load, the form takes the language texts and the current workflow data
' from the running add-in instance. An application state of 2 counts as approved, and every other
' value counts as rejected. The form also fills the history box and the fixed captions. Resize
' keeps the panel centred, and Paint draws its rounded frame and divider lines.
Imports ObroVik.OL
Imports ObroVik.MSO

Public Class frmWorkflowErgebnis
  Inherits ObroVik.OL.OBDELIXOlForm

  Private objLang As clsLanguages = CType(CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objLang, clsLanguages)

  Private objWrkFlData As clsWorkflow

  Public Sub New()
    MyBase.New()

    InitializeComponent()
  End Sub

  Private Sub frmWorkflowErgebnis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The workflow data is read only here, so it is not set until the form has loaded.
    objWrkFlData = CType(CType(ObroVik.MSO.OBDELIXAddinModule.CurrentInstance, OutlookAddIn).objWrkFlData, clsWorkflow)

    ' Ermitteln, welches Ergebnis die Workflow-Anwendung hat
    If (GetApplicationState(objWrkFlData) = 2) Then
      ' Antrag wurde genehmigt
      Me.picAbgelehnt.Visible = False
      Me.picGenehmigt.Visible = True

      Me.lblErgebnis.Text = objLang.garnovexWorkflow.TXT0047

      ' Appointment-Inhalt anpassen
      ChangeAppointmentContentAfterDecision(objWrkFlData, objLang)
      ' Approved appointments are changed further only when this setting is True, and are matched
      ' by their AntragID.
      If (ChangeAppointmentStateToBusy = True) Then
        ChangeAppointmentStateToOutOfOffice(objWrkFlData.AntragID)
      End If
    Else
      ' Antrag wurde abgelehnt
      Me.picAbgelehnt.Visible = True
      Me.picGenehmigt.Visible = False

      Me.lblErgebnis.Text = objLang.garnovexWorkflow.TXT0048

      ' Appointment löschen oder inhaltlich anpassen
      If modSettings.RemoveAppointmentFromPrivateCalendar = True Then
        modHelperFunctions.RemoveAppointmentFromPrivateCalendar(objWrkFlData.AntragID)
      Else
        ChangeAppointmentContentAfterDecision(objWrkFlData, objLang)
      End If
    End If

    ' Antragshistorie anzeigen
    Me.txtAntragshistorie.Text = GetApplicationHistory(objWrkFlData, objLang, False)

    ' Feste Texte eintragen
    Me.Text = objLang.garnovexWorkflow.TXT0051

    Me.lblAntragshistorie.Text = objLang.garnovexWorkflow.TXT0052
  End Sub

  Private Sub frmWorkflowErgebnis_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    ' Dividing with / gives a Double that is rounded back to Integer. For example, (500 - 341) / 2
    ' = 79.5, which becomes 80.
    Me.panEingabe.Top = (Me.Height - Me.panEingabe.Height) / 2
    Me.panEingabe.Left = (Me.Width - Me.panEingabe.Width) / 2
  End Sub

  Private Sub panEingabe_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panEingabe.Paint
    Dim fgcolor As Color = Color.FromArgb(227, 239, 255)
    Dim bdcolor As Color = Color.FromArgb(128, 128, 255)
    Dim pen As System.Drawing.Pen
    Dim rect As Rectangle

    ' Kontur in Farbe "bdcolor" mit 1 Pixel Dicke 
    ' zeichnen - Panel wird als abgerundetes Rechteck gezeichnet
    rect = New Rectangle(1, 1, Me.panEingabe.Width - 2, Me.panEingabe.Height - 2)
    DrawRoundRectangle(e.Graphics, fgcolor, bdcolor, 1, rect, 5)

    pen = New Pen(Color.FromArgb(128, 128, 255), 1)

    ' Linien im Panel zeichnen
    e.Graphics.DrawLine(pen, 10, 50, Me.panEingabe.Width - 11, 50)
    e.Graphics.DrawLine(pen, 10, 340, Me.panEingabe.Width - 11, 340)
    pen.Dispose()
  End Sub

End Class
