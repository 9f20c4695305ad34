' Drives the Workflow module of the Outlook add-in through a hosted session, from the Workflow
' ribbon button to the panes, dialogs, mails, calendar entries and registry settings it produces.
' Each test opens a HostFixture, writes registry settings in its setup action, and sometimes seeds
' Inbox mails that carry an encrypted request built by Request and Deliver. It then clicks the
' button and asserts which pane opened. HostFixture.Run clicks a pane button and gives each dialog
' that opens, in turn, to the answer actions passed after it. The helpers at the end build
' requests, select mails, fill dialogs and read back action files.
Imports System.IO
Imports Microsoft.Win32
Imports Xunit
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' The Workflow module through the add-in in the host: a request filed from the Workflow button, decided with a
''' further decider and finally, its result read by the applicant, the two configurations; then the rules those
''' jobs rest on. The stand-in's mailbox is one mail loop, so one user plays applicant and deciders.
''' </summary>
Public Class WorkflowTests

    ''' <summary>
    ''' Registry path of the Workflow section under the fixture's settings key; tests read
    ''' remembered values and saved configuration from it.
    ''' </summary>
    Private Const WorkflowKey As String = HostFixture.SettingsKey & "\garnovexWorkflow"
    ''' <summary>
    ''' The applicant's and deciders' addresses are matched against recipients of sent mails and
    ''' against the contacts AddContacts creates, so they must stay in step with those contacts.
    ''' </summary>
    Private Const Applicant As String = "max.muster@firma.example"
    Private Const FirstDecider As String = "anna.chef@firma.example"
    Private Const SecondDecider As String = "bernd.boss@firma.example"

#Region "Jobs"

    <Fact>
    Public Sub FilingARequestMailsItsEncryptedDataToTheDeciderAndEntersItInTheApplicantsCalendar()
        ' Two weeks from a Monday; the Wednesday is a holiday: 14 week days, 9 working days.
        Dim start As Date = Date.Today.AddDays(7 + (8 - Date.Today.DayOfWeek) Mod 7)
        ' The setup writes a holiday file with one line, the Wednesday of the first week in
        ' yyyy-MM-dd followed by a label. It points the General HolidayListFile setting at that
        ' file.
        Using session As New HostFixture("14.0.0.0", Sub()
                                                         Dim holidays As String = Path.Combine(HostFixture.DataFolder, "Feiertage.txt")
                                                         File.WriteAllText(holidays, start.AddDays(2).ToString("yyyy-MM-dd") & "|Feiertag" & vbNewLine)
                                                         Setting("HolidayListFile", holidays, "General")
                                                         Setting("CreateAppointmentInPrivateCalendar", "YES")
                                                         ' A busy status of 1 is olTentative in OlBusyStatus,
                                                         ' which the calendar assertion below checks.
                                                         Setting("BusyStatusForAppointmentInPrivateCalendar", "1")
                                                         Setting("MarkApplicationEMailAsImportant", "YES")
                                                     End Sub)
            AddContacts(session)
            ' Click returns the forms it showed; an empty list means no message box came up before
            ' the pane.
            Assert.Empty(session.Click(session.Addin.btnWorkflow2))
            Dim pane As frmWorkflowAntrag = Assert.IsType(Of frmWorkflowAntrag)(session.Pane())

            ' The applicant button opens the address book, and Pick answers it with the contact
            ' whose entry starts with the given name.
            HostFixture.Run(Sub() pane.btnAntragsteller.PerformClick(), Pick("Max Muster"))
            pane.txtPersonalNr.Text = "4711"
            ' Leaving the field runs its LostFocus handler; setting Text alone does not.
            Leave(pane.txtPersonalNr)
            ' Index 0 of the kind list is kind ID 1, as the request data read back below shows.
            pane.cboAntragsart.SelectedIndex = 0
            HostFixture.Run(Sub() pane.btnDatumsauswahl.PerformClick(),
                               Sub(f)
                                   Dim selector As frmDateSelector = DirectCast(f, frmDateSelector)
                                   ' The first click gives the first day and the second click
                                   ' gives the last day, a 14-day span from Monday to Sunday of
                                   ' the following week.
                                   HostFixture.ClickDay(selector.Calendar, start)
                                   HostFixture.ClickDay(selector.Calendar, start.AddDays(13))
                                   selector.btnOK.PerformClick()
                               End Sub)
            HostFixture.Run(Sub() pane.btnEntscheider.PerformClick(), Pick("Anna Chef"))
            Dim shown As List(Of Form) = HostFixture.Run(Sub() pane.btnAntragSenden.PerformClick())

            ' A fresh install is in its trial: no licence refusal, the request goes out.
            Assert.Equal({session.Addin.objLang.garnovexWorkflow.TXT0107}, shown.Select(AddressOf HostFixture.MessageOf))
            ' The one mailbox is a single mail loop, so the sent request also arrives in the
            ' Inbox. The sent copy gives the recipient and the arrived copy gives importance and
            ' the attachment.
            Dim sent As Outlook.MailItem = Mails(session, Outlook.OlDefaultFolders.olFolderSentMail).Single()
            Dim arrived As Outlook.MailItem = Mails(session, Outlook.OlDefaultFolders.olFolderInbox).Single()
            Assert.Equal("garnovexWorkflow - Antrag / garnovexWorkflow - Application", arrived.Subject)
            Assert.Equal(FirstDecider, sent.Recipients(1).Address)
            Assert.Equal(Outlook.OlImportance.olImportanceHigh, arrived.Importance)
            ' ReadRequest saves the first attachment and decrypts it back into a clsWorkflow.
            Dim data As clsWorkflow = ReadRequest(arrived)
            Assert.EndsWith("_garnovexWorkflow.data", arrived.Attachments(1).FileName)
            ' The attachment name starts with the request ID and an underscore and ends with the
            ' fixed data suffix. This pairs the file with its request.
            Assert.StartsWith(data.AntragID & "_", arrived.Attachments(1).FileName)
            Assert.Equal({"Muster, Max", "4711", "1", "Urlaub"}, {data.AntragstellerName, data.AntragstellerPersNr, data.AntragsartID, data.AntragsartText})
            Assert.Equal({start, start.AddDays(13)}, {data.DatumVon, data.DatumBis})
            ' Of 14 days, 4 fall on the two weekends. That leaves 10 weekdays, and the holiday
            ' Wednesday removes one more, giving 9 working days.
            Assert.Equal("9 Arbeitstage" & vbLf & "14 Wochentage", data.Bemerkung)   ' XML reads a line break as LF
            Assert.Equal(session.Host.Application.Session.CurrentUser.Address, data.AbsenderEMail)
            Dim decider As clsWorkflow.clsEmpfänger = data.Empfänger.Single()
            ' Decision ID 0 marks a decider who has not decided yet.
            Assert.Equal({"Chef, Anna", FirstDecider, "0"}, {decider.Name, decider.EMail, CStr(decider.EntscheidungID)})

            ' The next request starts from what was sent.
            Dim last As RegistryKey = Registry.CurrentUser.OpenSubKey(WorkflowKey)
            ' What was sent is stored under the Last* values, which prefill the next request pane.
            Assert.Equal({"Muster, Max", "4711", "1", "Chef, Anna", FirstDecider},
                         {"LastApplicantName", "LastApplicantPersonnelNumber", "LastKindOfApplicationID", "LastRecipientName", "LastRecipientEMail"}.Select(Function(n) CStr(last.GetValue(n))))

            Dim entry As Outlook.AppointmentItem = Items(Of Outlook.AppointmentItem)(session, Outlook.OlDefaultFolders.olFolderCalendar).Single()
            ' Mileage links the private calendar entry to its request by ID. The result test finds
            ' the entry again through this value.
            Assert.Equal("garnovexWorkflowID:" & data.AntragID, entry.Mileage)
            Assert.True(entry.AllDayEvent)
            ' An all-day entry ends at the start of the day after its last day. The last day is
            ' start+13, so the end is start+14.
            Assert.Equal({start, start.AddDays(14)}, {entry.Start, entry.End})
            Assert.Equal(Outlook.OlBusyStatus.olTentative, entry.BusyStatus)
            Assert.Equal("Antragsteller: Muster, Max", entry.Location)
        End Using
    End Sub

    <Fact>
    Public Sub TheDeciderPassesTheRequestToAFurtherDeciderAndTheDecidedMailIsMarkedWhenTheInboxSelectionMovesOn()
        ' A DecidedApplicationFlag of 2 is the value of olFlagMarked in OlFlagStatus, asserted at
        ' the end of this test.
        Using session As New HostFixture("14.0.0.0", Sub() Setting("DecidedApplicationFlag", "2"))
            AddContacts(session)
            ' Request(0) carries one undecided decider, so the button opens the decision pane for
            ' it.
            Dim requestMail As Outlook.MailItem = Deliver(session, Request(0), "garnovexWorkflow - Antrag / garnovexWorkflow - Application")
            SelectMail(session, requestMail)
            Assert.Empty(session.Click(session.Addin.btnWorkflow2))
            Dim pane As frmWorkflowEntscheidung = Assert.IsType(Of frmWorkflowEntscheidung)(session.Pane())
            Assert.Contains("Muster, Max", pane.txtAntragsdaten.Text)

            ' Choosing a further decider passes the request on instead of ending it.
            pane.chkWeitererEntscheider.Checked = True
            HostFixture.Run(Sub() pane.btnNächsterEntscheider.PerformClick(), Pick("Bernd Boss"))
            pane.txtBemerkung.Text = "Von mir aus gern."
            Dim shown As List(Of Form) = HostFixture.Run(Sub() pane.btnEntscheidungSenden.PerformClick())

            ' The passed-on request keeps the request subject, since it is still a request to
            ' decide.
            Assert.Equal({session.Addin.objLang.garnovexWorkflow.TXT0067}, shown.Select(AddressOf HostFixture.MessageOf))
            Dim passed As Outlook.MailItem = Mails(session, Outlook.OlDefaultFolders.olFolderSentMail).Single()
            Assert.Equal("garnovexWorkflow - Antrag / garnovexWorkflow - Application", passed.Subject)
            Assert.Equal(SecondDecider, passed.Recipients(1).Address)
            Dim data As clsWorkflow = ReadRequest(passed)
            ' The current decider's entry now holds decision 1, and the chosen further decider is
            ' appended with 0, still to decide.
            Assert.Equal({1, 0}, data.Empfänger.Select(Function(r) r.EntscheidungID))
            ' The recorded name is the current user's, not a contact's, because the one mailbox
            ' user plays every decider.
            Assert.Equal({session.Host.Application.Session.CurrentUser.Name, "Von mir aus gern."}, {data.Empfänger(0).Name, data.Empfänger(0).Bemerkung})
            Assert.Equal({"Boss, Bernd", SecondDecider}, {data.Empfänger(1).Name, data.Empfänger(1).EMail})

            ' Not marked until the decider selects another mail in the Inbox.
            Assert.Null(requestMail.UserProperties.Find("garnovexWorkflowInfo:EMailProcessed"))
            ' Selecting the last Inbox mail, the passed-on request that arrived through the loop,
            ' moves the selection away. That move is what stamps the processed date and sets the
            ' flag.
            SelectMail(session, Mails(session, Outlook.OlDefaultFolders.olFolderInbox).Last())
            Assert.IsType(Of Date)(requestMail.UserProperties.Find("garnovexWorkflowInfo:EMailProcessed").Value)
            Assert.Equal(Outlook.OlFlagStatus.olFlagMarked, requestMail.FlagStatus)
        End Using
    End Sub

    <Fact>
    Public Sub TheLastDeciderApprovesAndTheAppointmentAndEMailActionsOfTheKindRun()
        Using session As New HostFixture("14.0.0.0", Sub()
                                                         Setting("AppointmentActionOnApproval", "YES")
                                                         Setting("EMailActionOnApproval", "YES")
                                                         Setting("BusyStatusForAppointmentInPublicCalendar", "3")
                                                     End Sub)
            ' The actions of kind 1 (and one of kind 2 that must not run): the team's calendar, a mail to the staff office.
            Dim team As Outlook.MAPIFolder = session.Host.Application.Session.GetSharedDefaultFolder(session.Host.Application.Session.CreateRecipient("team@firma.example"), Outlook.OlDefaultFolders.olFolderCalendar)
            ' Two appointment actions are written, for kinds 1 and 2. The request is of kind 1, so
            ' only the first may add an entry; the single entry found below proves the second did
            ' not.
            WriteActions("AppointmentActionFile", "AppointmentAction", {"ID", "AppTypeID", "AppTypeName", "CalPath", "CalEntryID", "CalStoreID", "PubData", "Anonym"},
                         {"1", "1", "Urlaub", "\\Team\Calendar", team.EntryID, team.StoreID, True, False},
                         {"2", "2", "Sonderurlaub", "\\Team\Calendar", team.EntryID, team.StoreID, True, False})
            WriteActions("EMailActionFile", "EMailAction", {"ID", "AppTypeID", "AppTypeName", "RecipEMail", "RecipName", "PubData"},
                         {"1", "1", "Urlaub", "personal@firma.example", "Personal", True})
            ' Request(1, 0): the first decider passed the request on and the second is pending.
            ' The current user acts as that second and last decider.
            SelectMail(session, Deliver(session, Request(1, 0), "garnovexWorkflow - Antrag / garnovexWorkflow - Application"))
            Assert.Empty(session.Click(session.Addin.btnWorkflow2))
            Dim pane As frmWorkflowEntscheidung = Assert.IsType(Of frmWorkflowEntscheidung)(session.Pane())
            Assert.Contains("Chef, Anna", pane.txtBisherigeEntscheider.Text)

            ' With no further decider checked, sending makes this the final decision, so it goes
            ' to the applicant.
            Assert.False(pane.chkWeitererEntscheider.Checked)
            HostFixture.Run(Sub() pane.btnEntscheidungSenden.PerformClick())

            Dim sent As List(Of Outlook.MailItem) = Mails(session, Outlook.OlDefaultFolders.olFolderSentMail)
            Dim decision As Outlook.MailItem = sent.Single(Function(m) m.Subject = "garnovexWorkflow - Entscheidung / garnovexWorkflow - Decision")
            Assert.Equal(Applicant, decision.Recipients(1).Address)
            ' The first decider keeps 1 and the approving last decider is recorded with 2.
            Assert.Equal({1, 2}, ReadRequest(decision).Empfänger.Select(Function(r) r.EntscheidungID))
            ' The information mail's subject begins with the applicant's name and the kind,
            ' followed by text that is not fixed here.
            Dim info As Outlook.MailItem = sent.Single(Function(m) m.Subject.StartsWith("garnovexWorkflow - Information (Muster, Max / Urlaub / "))
            Assert.Equal("personal@firma.example", info.Recipients(1).Address)
            Assert.Contains("Chef, Anna", info.Body)
            ' Exactly two mails are sent, the decision and one information mail. The kind 2 e-mail
            ' action, if there were one, would raise this count.
            Assert.Equal(2, sent.Count)

            Dim entry As Outlook.AppointmentItem = team.Items.Cast(Of Outlook.AppointmentItem)().Single()
            Assert.Equal({"Urlaub (Muster, Max)", "garnovexWorkflowAppointment"}, {entry.Subject, entry.Mileage})
            Assert.Equal({"1", "Urlaub", "Muster, Max", "4711"},
                         {"ApplicationTypeID", "ApplicationTypeName", "ApplicantName", "ApplicantPersNo"}.Select(Function(n) CStr(entry.UserProperties.Find(n).Value)))
            ' The request runs to its last day, so the all-day entry ends one day later, as in the
            ' private calendar entry of the first test.
            Assert.Equal({#5/3/2027#, #5/8/2027#}, {entry.Start, entry.End})
            ' A busy status setting of 3 maps to olOutOfOffice in OlBusyStatus.
            Assert.Equal(Outlook.OlBusyStatus.olOutOfOffice, entry.BusyStatus)
        End Using
    End Sub

    <Theory>
    <InlineData(2)>
    <InlineData(4)>
    Public Sub TheApplicantSeesTheResultAndTheEntryInTheOwnCalendarFollowsIt(decision As Integer)
        ' These settings decide what happens to the applicant's own entry: approval turns it busy,
        ' refusal removes it.
        Using session As New HostFixture("14.0.0.0", Sub()
                                                         Setting("ChangeAppointmentStateToBusy", "YES")
                                                         Setting("RemoveAppointmentFromPrivateCalendar", "YES")
                                                     End Sub)
            Dim data As clsWorkflow = Request(1, decision)
            ' The applicant's tentative entry from filing, linked to the request by the same
            ' Mileage value that filing writes.
            Dim entry As Outlook.AppointmentItem = CType(session.Host.Application.CreateItem(Outlook.OlItemType.olAppointmentItem), Outlook.AppointmentItem)
            entry.Subject = "Urlaub (beantragt)"
            entry.Mileage = "garnovexWorkflowID:" & data.AntragID
            entry.Save()
            SelectMail(session, Deliver(session, data, "garnovexWorkflow - Entscheidung / garnovexWorkflow - Decision"))

            Assert.Empty(session.Click(session.Addin.btnWorkflow2))

            Dim pane As frmWorkflowErgebnis = Assert.IsType(Of frmWorkflowErgebnis)(session.Pane())
            Dim calendar As List(Of Outlook.AppointmentItem) = Items(Of Outlook.AppointmentItem)(session, Outlook.OlDefaultFolders.olFolderCalendar)
            Assert.Contains("Boss, Bernd", pane.txtAntragshistorie.Text)
            ' Decision 2 is an approval: the entry is renamed with the approval note, shows the
            ' decider in its body and becomes out of office. Decision 4 is a final refusal and
            ' removes the entry.
            If decision = 2 Then
                Assert.Equal(session.Addin.objLang.garnovexWorkflow.TXT0047, pane.lblErgebnis.Text)
                Assert.StartsWith("Urlaub (genehmigt am ", calendar.Single().Subject)
                Assert.Contains("Boss, Bernd", calendar.Single().Body)
                Assert.Equal(Outlook.OlBusyStatus.olOutOfOffice, calendar.Single().BusyStatus)
            Else
                Assert.Equal(session.Addin.objLang.garnovexWorkflow.TXT0048, pane.lblErgebnis.Text)
                Assert.Empty(calendar)
            End If
        End Using
    End Sub

    <Fact>
    Public Sub ARequestAlreadyDecidedShowsWhenBeforeTheDecisionPaneOpens()
        Using session As New HostFixture("14.0.0.0")
            Dim requestMail As Outlook.MailItem = Deliver(session, Request(0), "garnovexWorkflow - Antrag / garnovexWorkflow - Application")
            ' A processed date already set on the request mail, as the decided-mail marking writes
            ' it.
            Dim processed As Date = #5/2/2027 9:30:00 AM#
            requestMail.UserProperties.Add("garnovexWorkflowInfo:EMailProcessed", Outlook.OlUserPropertyType.olDateTime).Value = processed
            SelectMail(session, requestMail)

            Dim shown As List(Of Form) = session.Click(session.Addin.btnWorkflow2)

            ' The message has its %1 placeholder replaced by the stored date in the current
            ' culture's default format. The decision pane still opens afterwards.
            Assert.Equal({session.Addin.objLang.garnovexWorkflow.TXT0114.Replace("%1", processed.ToString())}, shown.Select(AddressOf HostFixture.MessageOf))
            Assert.IsType(Of frmWorkflowEntscheidung)(session.Pane())
        End Using
    End Sub

    <Fact>
    Public Sub TheRequestConfigurationKeepsTheSettingsAndThePerKindTemplatesThatTheRequestUses()
        Using session As New HostFixture("14.0.0.0")
            ' With no Workflow mail selected, the button opens the request pane.
            session.Click(session.Addin.btnWorkflow2)
            Dim pane As frmWorkflowAntrag = Assert.IsType(Of frmWorkflowAntrag)(session.Pane())
            ' The answers after the config action line up, in order, with the three template
            ' dialogs the config form opens. The first two add kinds at indexes 0 and 2, and the
            ' third edits row 0 while keeping its kind.
            HostFixture.Run(Sub() pane.btnKonfiguration.PerformClick(),
                               Sub(f)
                                   Dim config As frmWorkflowAntrag_Config = DirectCast(f, frmWorkflowAntrag_Config)
                                   config.chkCreateAppointmentInPrivateCalendar.Checked = True
                                   config.chkChangeAppointmentStateToBusy.Checked = True
                                   config.chkMarkApplicationEmailAsImportant.Checked = True
                                   ' Value is a numeric control value; it is stored in the
                                   ' registry as the string "3".
                                   config.txtRememberAfterXDays.Value = 3
                                   ' Unchecking "Saturday is not a work day" stores
                                   ' SaturdayIsWorkDay as YES in the General section, not in the
                                   ' Workflow section.
                                   config.chkSaturdayIsNotWorkDay.Checked = False
                                   config.txtCommenttextTemplate.Text = "Bitte genehmigen."
                                   config.tabTextvorlage.SelectedIndex = 1
                                   config.btnTextvorlageAdd.PerformClick()
                                   ' Without the pause both rows could get the same ID, and the
                                   ' edit and delete by row would not act on distinct templates.
                                   Threading.Thread.Sleep(1100)   ' a template's ID is the second it was added in
                                   config.btnTextvorlageAdd.PerformClick()
                                   Assert.Equal(2, config.grdTextTemplate.Rows.Count)
                                   Assert.False(config.grdTextTemplate.Columns("ID").Visible)
                                   ' Row 0 is edited to a new text, then row 1 is deleted. One
                                   ' template is left, of kind ID 1.
                                   SelectRow(config.grdTextTemplate, 0)
                                   config.btnTextvorlageEdit.PerformClick()
                                   SelectRow(config.grdTextTemplate, 1)
                                   config.btnTextvorlageDelete.PerformClick()
                                   config.btnSpeichern.PerformClick()
                               End Sub,
                               Template(0, "Vertretung: Herr Beispiel"), Template(2, "Gleitzeitkonto ausgeglichen"), Template(-1, "Vertretung: Frau Beispiel"))

            Dim saved As RegistryKey = Registry.CurrentUser.OpenSubKey(WorkflowKey)
            Assert.Equal({"YES", "YES", "NO", "YES", "3", "Bitte genehmigen."},
                         {"CreateAppointmentInPrivateCalendar", "ChangeAppointmentStateToBusy", "RemoveAppointmentFromPrivateCalendar", "MarkApplicationEMailAsImportant", "RememberAfterXDays", "CommenttextTemplate"}.Select(Function(n) CStr(saved.GetValue(n))))
            Assert.Equal("YES", CStr(Registry.CurrentUser.OpenSubKey(HostFixture.SettingsKey & "\General").GetValue("SaturdayIsWorkDay")))
            Dim templates As New DataSet
            templates.ReadXml(CStr(saved.GetValue("CommenttextTemplateFile")), XmlReadMode.ReadSchema)
            ' The template file holds only the edited row, with the kind ID and name of index 0.
            Assert.Equal({"1|Urlaub|Vertretung: Frau Beispiel"}, templates.Tables("CommentTextTemplate").Rows.Cast(Of DataRow)().Select(Function(r) r("AppTypeID") & "|" & r("AppTypeName") & "|" & r("Commenttext")))

            ' The request's comment: the general template, then the templates of the kind chosen.
            Assert.Equal("Bitte genehmigen.", pane.txtBemerkung.Text)
            pane.cboAntragsart.SelectedIndex = 0
            ' Choosing a kind appends that kind's templates after the general comment text,
            ' separated by a blank line.
            Assert.Equal("Bitte genehmigen." & vbNewLine & vbNewLine & "Vertretung: Frau Beispiel", pane.txtBemerkung.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheDecisionConfigurationKeepsTheSettingsAndTheActionsOnApproval()
        Using session As New HostFixture("14.0.0.0")
            AddContacts(session)
            SelectMail(session, Deliver(session, Request(0), "garnovexWorkflow - Antrag / garnovexWorkflow - Application"))
            session.Click(session.Addin.btnWorkflow2)
            Dim pane As frmWorkflowEntscheidung = Assert.IsType(Of frmWorkflowEntscheidung)(session.Pane())
            ' Answers in dialog order: the first add picks calendar choice 1, answered by the
            ' address book, which gives the second decider's shared calendar. The second add picks
            ' choice 0, answered by the folder picker, which gives the user's own Calendar. The
            ' edit of row 0 sets anonymise. Then come the e-mail add with its address book answer
            ' and the e-mail edit.
            HostFixture.Run(Sub() pane.btnKonfiguration.PerformClick(),
                               Sub(f)
                                   Dim config As frmWorkflowEntscheidung_Config = DirectCast(f, frmWorkflowEntscheidung_Config)
                                   config.chkMarkDecisonEmailAsImportant.Checked = True
                                   config.chkNoMoreDeciderOnRefusal.Checked = True
                                   ' Choosing done stores DecidedApplicationFlag as 1, the value
                                   ' of olFlagComplete in OlFlagStatus.
                                   config.optErledigt.Checked = True
                                   config.chkTermineEintragen.Checked = True
                                   config.chkEMailsVersenden.Checked = True
                                   config.chkSundayIsNotWorkDay.Checked = False
                                   config.btnApptAdd.PerformClick()
                                   Threading.Thread.Sleep(1100)   ' an action's ID is the second it was added in
                                   config.btnApptAdd.PerformClick()
                                   ' Row 0, the second decider's calendar, is edited to be
                                   ' anonymised, and row 1, the own calendar, is deleted.
                                   SelectRow(config.grdTermine, 0)
                                   config.btnApptEdit.PerformClick()
                                   SelectRow(config.grdTermine, 1)
                                   config.btnApptDelete.PerformClick()
                                   config.btnEMailAdd.PerformClick()
                                   SelectRow(config.grdEMails, 0)
                                   config.btnEMailEdit.PerformClick()
                                   ' No answer is queued for this dialog.
                                   config.btnApptAdd.PerformClick()   ' cancelled: no action is added
                                   config.btnSpeichern.PerformClick()
                               End Sub,
                               AppointmentAction(0, 1, Nothing), Pick("Bernd Boss"),
                               AppointmentAction(2, 0, Nothing), AddressOf PickOwnCalendar,
                               AppointmentAction(-1, -1, True),
                               Sub(f)
                                   Dim action As frmEMailAction = DirectCast(f, frmEMailAction)
                                   action.cboAntragsart.SelectedIndex = 0
                                   action.btnEmpfänger.PerformClick()
                                   action.chkAntragsdaten.Checked = True
                                   action.btnSpeichern.PerformClick()
                               End Sub, Pick("Anna Chef"),
                               Sub(f)
                                   Dim action As frmEMailAction = DirectCast(f, frmEMailAction)
                                   Assert.Equal("Chef, Anna (" & FirstDecider & ")", action.txtEmpfänger.Text)
                                   action.txtEmpfänger.Text = "personal@firma.example"
                                   ' Setting Text in code leaves TextBox.Modified false, so it is
                                   ' set by hand as typing would set it. The LostFocus handler
                                   ' then takes the typed address.
                                   action.txtEmpfänger.Modified = True
                                   Leave(action.txtEmpfänger)
                                   action.btnSpeichern.PerformClick()
                               End Sub)

            Dim saved As RegistryKey = Registry.CurrentUser.OpenSubKey(WorkflowKey)
            Assert.Equal({"YES", "YES", "1", "YES", "YES"},
                         {"MarkDecisonEMailAsImportant", "NoMoreDeciderOnRefusal", "DecidedApplicationFlag", "AppointmentActionOnApproval", "EMailActionOnApproval"}.Select(Function(n) CStr(saved.GetValue(n))))
            Assert.Equal("YES", CStr(Registry.CurrentUser.OpenSubKey(HostFixture.SettingsKey & "\General").GetValue("SundayIsWorkDay")))
            Dim boss As Outlook.MAPIFolder = session.Host.Application.Session.GetSharedDefaultFolder(session.Host.Application.Session.CreateRecipient(SecondDecider), Outlook.OlDefaultFolders.olFolderCalendar)
            ' One appointment action survives: kind 1, the second decider's calendar path and
            ' EntryID, with published data and anonymise both True.
            Assert.Equal({"1|Urlaub|\\Bernd Boss\Calendar|" & boss.EntryID & "|True|True"},
                         ReadActions(saved, "AppointmentActionFile", "AppointmentAction").Select(Function(r) r("AppTypeID") & "|" & r("AppTypeName") & "|" & r("CalPath") & "|" & r("CalEntryID") & "|" & r("PubData") & "|" & r("Anonym")))
            ' A typed address leaves the recipient name empty, where the address book pick had
            ' filled it.
            Assert.Equal({"1|Urlaub|personal@firma.example||True"},
                         ReadActions(saved, "EMailActionFile", "EMailAction").Select(Function(r) r("AppTypeID") & "|" & r("AppTypeName") & "|" & r("RecipEMail") & "|" & r("RecipName") & "|" & r("PubData")))

            ' Without its setting, the action file already at its place is taken again, not replaced by an empty one.
            Setting("AppointmentActionFile", "")
            Dim actions As New clsApptAction
            Assert.Single(ReadActions(saved, "AppointmentActionFile", "AppointmentAction"))
        End Using
    End Sub

#End Region

#Region "Rules"

    <Fact>
    Public Sub TheEMailActionButtonsFollowTheirOwnSetting()
        ' Only the e-mail action buttons follow this setting; the appointment action buttons stay
        ' enabled.
        Using session As New HostFixture("14.0.0.0", Sub() Setting("AllowAddEditDeleteEMailAction", "NO"))
            SelectMail(session, Deliver(session, Request(0), "garnovexWorkflow - Antrag / garnovexWorkflow - Application"))
            session.Click(session.Addin.btnWorkflow2)
            Dim pane As frmWorkflowEntscheidung = Assert.IsType(Of frmWorkflowEntscheidung)(session.Pane())
            Dim enabled As New List(Of Boolean)
            HostFixture.Run(Sub() pane.btnKonfiguration.PerformClick(),
                               Sub(f)
                                   Dim config As frmWorkflowEntscheidung_Config = DirectCast(f, frmWorkflowEntscheidung_Config)
                                   enabled.AddRange({config.btnApptAdd, config.btnApptEdit, config.btnApptDelete, config.btnEMailAdd, config.btnEMailEdit, config.btnEMailDelete}.Select(Function(b) b.Enabled))
                                   ' Closing without saving leaves the settings as they were; only
                                   ' the enabled states are collected.
                                   config.Close()
                               End Sub)

            Assert.Equal({True, True, True, False, False, False}, enabled)
        End Using
    End Sub

    ''' <summary>The state of a request is the decision of its last decider; it chooses the pane the Workflow button opens.</summary>
    <Theory>
    <InlineData("", -1, GetType(frmWorkflowAntrag))>
    <InlineData("0", 0, GetType(frmWorkflowEntscheidung))>
    <InlineData("1,0", 0, GetType(frmWorkflowEntscheidung))>
    <InlineData("3,2", 2, GetType(frmWorkflowErgebnis))>
    <InlineData("1,4", 4, GetType(frmWorkflowErgebnis))>
    Public Sub TheStateOfARequestIsTheDecisionOfItsLastDecider(decisions As String, state As Integer, pane As Type)
        Using session As New HostFixture("14.0.0.0")
            ' An empty string splits to no decisions at all, so the request has no deciders and
            ' its state is -1.
            Dim data As clsWorkflow = Request(decisions.Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(d) Integer.Parse(d)).ToArray())
            ' The state is the decision ID of the last decider, or -1 with none. For example,
            ' "1,4" gives 4 and "1,0" gives 0.
            Assert.Equal(state, GetApplicationState(data))

            ' The subject names neither a request nor a decision, so the pane is chosen from the
            ' state of the attached data alone.
            SelectMail(session, Deliver(session, data, "garnovexWorkflow"))
            Assert.Empty(session.Click(session.Addin.btnWorkflow2))
            Assert.IsType(pane, session.Pane())
        End Using
    End Sub

    ''' <summary>With NoMoreDeciderOnRefusal a refusal cannot go on to the further decider: it is final and goes back to the applicant.</summary>
    <Theory>
    <InlineData("NO", 3, SecondDecider)>
    <InlineData("YES", 4, Applicant)>
    Public Sub ARefusalGoesOnToTheFurtherDeciderUnlessNoMoreDeciderOnRefusal(noMoreDecider As String, decision As Integer, recipient As String)
        ' The remembered further decider makes the decision pane open with a further decider
        ' already checked.
        Using session As New HostFixture("14.0.0.0", Sub()
                                                         Setting("NoMoreDeciderOnRefusal", noMoreDecider)
                                                         Setting("LastNextDecider", "YES")
                                                         Setting("LastNextDeciderName", "Boss, Bernd")
                                                         Setting("LastNextDeciderEMail", SecondDecider)
                                                     End Sub)
            SelectMail(session, Deliver(session, Request(0), "garnovexWorkflow - Antrag / garnovexWorkflow - Application"))
            session.Click(session.Addin.btnWorkflow2)
            Dim pane As frmWorkflowEntscheidung = Assert.IsType(Of frmWorkflowEntscheidung)(session.Pane())
            Assert.True(pane.chkWeitererEntscheider.Checked)

            pane.optAbgelehnt.Checked = True
            ' Choosing refusal clears the further decider when NoMoreDeciderOnRefusal is YES. The
            ' refusal is then final (4) and goes to the applicant; otherwise it is passed on (3)
            ' to the second decider.
            Assert.Equal(noMoreDecider = "NO", pane.chkWeitererEntscheider.Checked)
            HostFixture.Run(Sub() pane.btnEntscheidungSenden.PerformClick())

            Dim sent As Outlook.MailItem = Mails(session, Outlook.OlDefaultFolders.olFolderSentMail).Single()
            Assert.Equal(recipient, sent.Recipients(1).Address)
            Assert.Equal(decision, ReadRequest(sent).Empfänger(0).EntscheidungID)
        End Using
    End Sub

    ''' <summary>Sending checks the fields in order and refuses the first that is missing or wrong with its message.</summary>
    <Theory>
    <InlineData("applicant", "garnovexWorkflow.TXT0108")>
    <InlineData("kind", "garnovexWorkflow.TXT0109")>
    <InlineData("decider", "garnovexWorkflow.TXT0112")>
    <InlineData("time", "garnovexWorkflow.TXT0111")>
    <InlineData("personnel number", "General.TXT0029")>
    Public Sub SendingARequestIsRefusedWhileAFieldIsMissingOrWrong(missing As String, message As String)
        ' Every field is prefilled from the Last* settings except the one under test, so that one
        ' field is the first to fail.
        Using session As New HostFixture("14.0.0.0", Sub()
                                                         If missing <> "applicant" Then Setting("LastApplicantName", "Muster, Max")
                                                         ' "47a1" fails the four-digit pattern below, while
                                                         ' "4711" passes it.
                                                         Setting("LastApplicantPersonnelNumber", If(missing = "personnel number", "47a1", "4711"))
                                                         Setting("RegExValidationPersonnelNumber", "^\d{4}$")
                                                         Setting("RegExValidationPersonnelNumberErrorText", "Vier Ziffern")
                                                         If missing <> "kind" Then Setting("LastKindOfApplicationID", "1")
                                                         If missing <> "kind" Then Setting("LastKindOfApplicationText", "Urlaub")
                                                         If missing <> "decider" Then Setting("LastRecipientName", "Chef, Anna")
                                                         If missing <> "decider" Then Setting("LastRecipientEMail", FirstDecider)
                                                     End Sub)
            session.Click(session.Addin.btnWorkflow2)
            Dim pane As frmWorkflowAntrag = Assert.IsType(Of frmWorkflowAntrag)(session.Pane())
            If missing = "time" Then
                pane.chkZeit.Checked = True
                ' An end time before the start time is the wrong value refused for the time check.
                pane.dtmZeitVon.Value = Date.Today.AddHours(10)
                pane.dtmZeitBis.Value = Date.Today.AddHours(9)
            End If

            Dim shown As List(Of Form) = HostFixture.Run(Sub() pane.btnAntragSenden.PerformClick())

            ' The message is given as section.property of the language object and resolved by
            ' late-bound property reads.
            Dim parts As String() = message.Split("."c)
            Dim expected As String = CStr(CallByName(CallByName(session.Addin.objLang, parts(0), CallType.Get), parts(1), CallType.Get))
            ' For the personnel number, the configured error text follows the general message
            ' after a blank line.
            If missing = "personnel number" Then expected &= vbNewLine & vbNewLine & "Vier Ziffern"
            Assert.Equal({expected}, shown.Select(AddressOf HostFixture.MessageOf))
            ' A refused send leaves the Sent Items folder empty.
            Assert.Empty(Mails(session, Outlook.OlDefaultFolders.olFolderSentMail))
        End Using
    End Sub

    ''' <summary>The request travels as an attachment: the serialised request, encrypted with clsCrypt or (FIPS) clsCryptFIPS.</summary>
    <Theory>
    <InlineData("NO")>
    <InlineData("YES")>
    Public Sub TheRequestAttachmentIsWrittenEncryptedAndReadBack(fips As String)
        ' The FIPS switch lives in the General section and selects which cipher class writes and
        ' reads the file.
        Using session As New HostFixture("14.0.0.0", Sub() Setting("IsFipsEncoded", fips, "General"))
            Dim data As clsWorkflow = Request(1, 0)
            ' A time is set so the round trip also covers the time flag and the time value.
            data.ZeitAngegeben = True
            data.ZeitVon = #5/3/2027 8:30:00 AM#

            Dim file As String = ConvertWorkflowData2File(data)

            ' The file name is the request ID, a 14-digit part and the fixed suffix, each joined
            ' by an underscore.
            Assert.Matches("^" & data.AntragID & "_\d{14}_garnovexWorkflow\.data$", Path.GetFileName(file))
            ' The applicant's surname must not appear in the file's text, so the content is not
            ' written in clear.
            Assert.DoesNotContain("Muster", IO.File.ReadAllText(file))
            Dim back As clsWorkflow = ConvertFile2WorkflowData(file)
            Assert.Equal({data.AntragID, "Muster, Max", "Urlaub", "Bitte genehmigen."}, {back.AntragID, back.AntragstellerName, back.AntragsartText, back.Bemerkung})
            Assert.Equal({data.DatumVon, data.DatumBis, data.ZeitVon}, {back.DatumVon, back.DatumBis, back.ZeitVon})
            Assert.True(back.ZeitAngegeben)
            ' The pending decider comes back with decision 0 and an empty remark, since Request
            ' fills date and remark only for decisions above 0.
            Assert.Equal({"Chef, Anna|1|ok", "Boss, Bernd|0|"}, back.Empfänger.Select(Function(r) r.Name & "|" & r.EntscheidungID & "|" & r.Bemerkung))
        End Using
    End Sub

#End Region

#Region "Helpers"

    ''' <summary>
    ''' Writes a string value, creating the key if needed, under the settings key and the given
    ''' section. The default section is Workflow; General must be named.
    ''' </summary>
    Private Shared Sub Setting(name As String, value As String, Optional section As String = "garnovexWorkflow")
        Registry.CurrentUser.CreateSubKey(HostFixture.SettingsKey & "\" & section).SetValue(name, value)
    End Sub

    ''' <summary>The applicant and the two deciders in the Contacts folder, so that the address book lists them.</summary>
    Private Shared Sub AddContacts(session As HostFixture)
        ' Each entry is first name, last name and address, saved as a contact so the address book
        ' can list it.
        For Each person As String() In {({"Max", "Muster", Applicant}), ({"Anna", "Chef", FirstDecider}), ({"Bernd", "Boss", SecondDecider})}
            Dim contact As Outlook.ContactItem = CType(session.Host.Application.CreateItem(Outlook.OlItemType.olContactItem), Outlook.ContactItem)
            contact.FirstName = person(0)
            contact.LastName = person(1)
            contact.Email1Address = person(2)
            contact.Save()
        Next
    End Sub

    ''' <summary>Max Muster's request for 3 to 7 May 2027, with a decider per decision given (0: not decided yet).</summary>
    Private Shared Function Request(ParamArray decisions As Integer()) As clsWorkflow
        Dim data As New clsWorkflow With {.AbsenderName = "Muster, Max", .AbsenderEMail = Applicant, .AntragstellerName = "Muster, Max",
                                          .AntragstellerPersNr = "4711", .AntragsartID = "1", .AntragsartText = "Urlaub",
                                          .DatumVon = #5/3/2027#, .DatumBis = #5/7/2027#, .Bemerkung = "Bitte genehmigen."}
        ' Only two deciders are listed, so Request takes at most two decisions, the first for the
        ' first decider and the second for the second.
        Dim deciders As String()() = {({"Chef, Anna", FirstDecider}), ({"Boss, Bernd", SecondDecider})}
        For i As Integer = 0 To decisions.Length - 1
            Dim decider As New clsWorkflow.clsEmpfänger(deciders(i)(0), deciders(i)(1)) With {.EntscheidungID = decisions(i)}
            ' A decided entry gets a fixed decision date and an "ok" remark; a pending one (0)
            ' keeps neither.
            If decisions(i) > 0 Then
                decider.EntscheidungDatum = #4/20/2027 10:00:00 AM#
                decider.Bemerkung = "ok"
            End If
            data.Empfänger.Add(decider)
        Next
        Return data
    End Function

    ''' <summary>A mail in the Inbox that carries the request as its attachment.</summary>
    Private Shared Function Deliver(session As HostFixture, data As clsWorkflow, subject As String) As Outlook.MailItem
        Dim inbox As Outlook.MAPIFolder = session.Host.Application.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        Dim mail As Outlook.MailItem = CType(inbox.Items.Add(Outlook.OlItemType.olMailItem), Outlook.MailItem)
        mail.Subject = subject
        ' The attachment is the encrypted file that ConvertWorkflowData2File writes, as the add-in
        ' would send it.
        mail.Attachments.Add(ConvertWorkflowData2File(data))
        ' Saving keeps the mail with its attachment in the Inbox, where the add-in looks for the
        ' selected mail.
        mail.Save()
        Return mail
    End Function

    Private Shared Function ReadRequest(mail As Outlook.MailItem) As clsWorkflow
        ' The attachment is saved under its own name in the data folder before it is decrypted.
        Dim file As String = Path.Combine(HostFixture.DataFolder, mail.Attachments(1).FileName)
        mail.Attachments(1).SaveAsFile(file)
        Return ConvertFile2WorkflowData(file)
    End Function

    ''' <summary>The user selects the mail in the Inbox.</summary>
    Private Shared Sub SelectMail(session As HostFixture, mail As Outlook.MailItem)
        ' Switching to the Inbox first makes the selection an Inbox selection. Clearing it before
        ' adding leaves exactly this one mail selected.
        session.Explorer.CurrentFolder = session.Host.Application.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        session.Explorer.ClearSelection()
        session.Explorer.AddToSelection(mail)
    End Sub

    Private Shared Function Items(Of T)(session As HostFixture, folder As Outlook.OlDefaultFolders) As List(Of T)
        ' OfType skips folder items of other types, for example non-mail items in a mail folder.
        Return session.Host.Application.Session.GetDefaultFolder(folder).Items.OfType(Of T)().ToList()
    End Function

    Private Shared Function Mails(session As HostFixture, folder As Outlook.OlDefaultFolders) As List(Of Outlook.MailItem)
        Return Items(Of Outlook.MailItem)(session, folder)
    End Function

    ''' <summary>An action file of the format clsApptAction/clsEmailAction keep, named by its setting.</summary>
    Private Shared Sub WriteActions(setting As String, table As String, columns As String(), ParamArray rows As Object()())
        ' PubData and Anonym are typed Boolean and every other column String. The schema is
        ' written with the data so these types survive ReadXml.
        Dim actions As New DataSet("ActionList")
        Dim list As DataTable = actions.Tables.Add(table)
        For Each column As String In columns
            list.Columns.Add(column, If(column = "PubData" OrElse column = "Anonym", GetType(Boolean), GetType(String)))
        Next
        For Each row As Object() In rows
            ' Each row's values are given in the order of the column names.
            list.Rows.Add(row)
        Next
        Dim file As String = Path.Combine(HostFixture.DataFolder, table & ".xml")
        actions.WriteXml(file, XmlWriteMode.WriteSchema)
        ' The class name is needed because the parameter named setting hides the Setting method
        ' inside this routine.
        WorkflowTests.Setting(setting, file)
    End Sub

    Private Shared Function ReadActions(settings As RegistryKey, setting As String, table As String) As IEnumerable(Of DataRow)
        Dim actions As New DataSet
        ' The path comes from the setting's current registry value, so an empty or missing setting
        ' leaves nothing to read.
        actions.ReadXml(CStr(settings.GetValue(setting)), XmlReadMode.ReadSchema)
        Return actions.Tables(table).Rows.Cast(Of DataRow)()
    End Function

    ''' <summary>The address book's answer: the entry that starts with the name, then OK.</summary>
    Private Shared Function Pick(name As String) As Action(Of Form)
        Return Sub(book)
                   ' Takes the first list box in the dialog, selects the first item whose text
                   ' starts with the name, then presses the OK button.
                   Dim list As ListBox = HostFixture.All(book).OfType(Of ListBox)().First()
                   list.SelectedItem = list.Items.Cast(Of Object)().First(Function(o) o.ToString().StartsWith(name))
                   HostFixture.All(book).OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
               End Sub
    End Function

    ''' <summary>The folder picker's answer: the user's own Calendar, then OK.</summary>
    Private Shared Sub PickOwnCalendar(picker As Form)
        Dim tree As TreeView = HostFixture.All(picker).OfType(Of TreeView)().Single()
        ' The user's Calendar is looked for among the children of the tree's first top node.
        tree.SelectedNode = tree.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Calendar")
        HostFixture.All(picker).OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
    End Sub

    ''' <summary>frmTextvorlage's answer: the kind at index (-1: as it is) and the text, then save.</summary>
    Private Shared Function Template(kind As Integer, text As String) As Action(Of Form)
        Return Sub(f)
                   Dim dialog As frmTextvorlage = DirectCast(f, frmTextvorlage)
                   ' A kind of -1 keeps the dialog's current kind, which is how the edit keeps the
                   ' kind of the row it opened.
                   If kind >= 0 Then dialog.cboAntragsart.SelectedIndex = kind
                   dialog.txtText.Text = text
                   ' The LostFocus handler runs before saving, so the typed text is taken as it
                   ' would be when the user leaves the field.
                   Leave(dialog.txtText)
                   dialog.btnSpeichern.PerformClick()
               End Sub
    End Function

    ''' <summary>frmApptAction's answer: the kind and the calendar choice at their indexes (-1: as they are; the calendar
    ''' choice opens its picker), publish the data, anonymise if given, then save.</summary>
    Private Shared Function AppointmentAction(kind As Integer, calendar As Integer, anonym As Boolean?) As Action(Of Form)
        Return Sub(f)
                   Dim dialog As frmApptAction = DirectCast(f, frmApptAction)
                   If kind >= 0 Then dialog.cboAntragsart.SelectedIndex = kind
                   If calendar >= 0 Then dialog.cboKalender.SelectedIndex = calendar
                   ' Published data is always checked, so every action saved through this answer
                   ' has PubData True.
                   dialog.chkDaten.Checked = True
                   If anonym.HasValue Then dialog.chkAnonym.Checked = anonym.Value
                   dialog.btnSpeichern.PerformClick()
               End Sub
    End Function

    Private Shared Sub SelectRow(grid As DataGridView, index As Integer)
        ' Clearing first leaves only the given row selected for the edit or delete button that
        ' follows.
        grid.ClearSelection()
        grid.Rows(index).Selected = True
    End Sub

    ''' <summary>The focus leaves the control (its LostFocus handler runs).</summary>
    Private Shared Sub Leave(control As Control)
        ' Raises the control's protected OnLostFocus through HostFixture.Raise, which runs its
        ' LostFocus handlers.
        HostFixture.Raise(control, "OnLostFocus", EventArgs.Empty)
    End Sub

#End Region

End Class
