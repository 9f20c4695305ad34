' Drives the add-in's SMS pane end to end, with a fresh HostFixture session in every test: the
' pane is opened through the host's ribbon or command-bar button, fed with contacts, grid edits
' and text, and checked through its grid rows, info labels, registry settings and mail folders.
' The helpers keep no state of their own and each one works on the session or pane it is given.
' Grid edits go through TypeNumber so that the edit is committed before Rows or the labels are
' read. Modal windows the pane opens, such as the address book, the configuration dialog and
' message boxes, go through HostFixture.Run, which closes them or hands them an answer so that the
' click can return.
Imports System.IO
Imports Microsoft.Win32
Imports Xunit
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>The SMS jobs, through the pane the SMS button opens in the Outlook host and the add-in's folder events.</summary>
Public Class SMSTests

    ''' <summary>Opens the SMS pane as the user does: the SMS button of the ribbon (Outlook 2010) or of the command bar (2007).</summary>
    Private Shared Function OpenPane(session As HostFixture) As frmSMS
        Assert.Empty(If(session.Host.HasRibbon, session.Click(session.Addin.btnSMS2), session.Click(session.Addin.btnSMS)))
        ' Pane is Nothing while the folder's items show, and DirectCast passes Nothing through, so
        ' a pane that failed to open shows up later as a null reference.
        Return DirectCast(session.Pane(), frmSMS)
    End Function

    Private Shared Sub AddContact(session As HostFixture, first As String, last As String, address As String, mobile As String)
        ' The mobile number is stored exactly as typed so that the pane's normalisation can be
        ' checked against it; an empty string stands for a contact without one.
        Dim contact = DirectCast(session.Host.Application.CreateItem(Outlook.OlItemType.olContactItem), Outlook.ContactItem)
        contact.FirstName = first
        contact.LastName = last
        contact.Email1Address = address
        contact.MobileTelephoneNumber = mobile
        contact.Save()
    End Sub

    ''' <summary>Clicks the add button and, in the address book, puts the entries whose names are given into the recipient list, then OK.</summary>
    Private Shared Sub PickFromAddressBook(pane As frmSMS, ParamArray names As String())
        ' The single answer goes to the first modal window the click opens and runs from that
        ' window's own message loop; Single then asserts that exactly one window opened.
        Dim book As Form = HostFixture.Run(Sub() pane.btnAdd.PerformClick(),
            Sub(f)
                Dim all As ListBox = f.Controls.OfType(Of ListBox)().First()
                For i As Integer = 0 To all.Items.Count - 1
                    ' Every entry is set, so one that matches none of the names is deselected; the
                    ' match is a prefix of the entry's display text.
                    all.SetSelected(i, names.Any(Function(n) all.Items(i).ToString().StartsWith(n)))
                Next
                ' The "Empfänger" button moves the selection into the recipient list before OK
                ' closes the book; Single fails if either caption is absent or duplicated.
                HostFixture.All(f).OfType(Of Button)().Single(Function(b) b.Text = "Empfänger").PerformClick()
                HostFixture.All(f).OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
            End Sub).Single()
        Assert.Equal("SMS Empfänger auswählen", book.Text)
    End Sub

    ''' <summary>Types a number into a row of the grid (the last row is the new one) and ends the edit.</summary>
    Private Shared Sub TypeNumber(pane As frmSMS, row As Integer, text As String)
        Dim grid As DataGridView = pane.grdEmpfänger
        ' Setting CurrentCell first makes BeginEdit open the editing control on that cell; a row
        ' index equal to the count of filled rows is the new row.
        grid.CurrentCell = grid.Rows(row).Cells(0)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        ' Marking the cell dirty makes EndEdit commit the editing control's text as the cell
        ' value, so the pane sees the edit; DoEvents lets any posted work finish before the grid
        ' is read.
        grid.NotifyCurrentCellDirty(True)
        grid.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>The grid's rows as "number|name|valid" (the new row left out).</summary>
    Private Shared Function Rows(pane As frmSMS) As String()
        ' Columns 0, 1 and 3 hold number, name and valid flag, and a Nothing flag reads as False;
        ' a contact without a mobile number reads "|Ohne, Eva|False".
        Return pane.grdEmpfänger.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) CStr(r.Cells(0).Value) & "|" & CStr(r.Cells(1).Value) & "|" & CBool(If(r.Cells(3).Value, False))).ToArray()
    End Function

    Private Shared Function Folder(session As HostFixture, kind As Outlook.OlDefaultFolders) As Outlook.MAPIFolder
        Return session.Host.Application.Session.GetDefaultFolder(kind)
    End Function

    ''' <summary>Clicks the send button; returns the windows shown, a message box as "caption: text" (Mono's keeps its text in msgbox_text).</summary>
    Private Shared Function Send(pane As frmSMS) As String()
        Return HostFixture.Run(Sub() pane.btnSMSversenden.PerformClick()).Select(
            Function(f)
                ' Mono's message box keeps its text in the private msgbox_text field; any other
                ' window falls back to TextOf.
                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Return If(text Is Nothing, HostFixture.TextOf(f), f.Text & ": " & CStr(text.GetValue(f)))
            End Function).ToArray()
    End Function

    <Fact>
    Public Sub RecipientsFromTheAddressBookAndTypedInTheGridAreNormalisedMarkedAndCounted()
        Using session As New HostFixture("14.0.0.0")
            AddContact(session, "Anna", "Berg", "anna@example.org", "0171 1234567")
            AddContact(session, "Max", "Muster", "max@example.org", "+49 (0)160/9876543")
            AddContact(session, "Tom", "Klein", "tom@example.org", "0152-11122233")
            AddContact(session, "Eva", "Ohne", "eva@example.org", "")
            ' The distribution list holds the Max and Tom contacts, so picking "Team" must expand
            ' into those two rows.
            Dim team = DirectCast(session.Host.Application.CreateItem(Outlook.OlItemType.olDistributionListItem), Outlook.DistListItem)
            team.DLName = "Team"
            team.AddMember(session.Host.Application.Session.CreateRecipient("max@example.org"))
            team.AddMember(session.Host.Application.Session.CreateRecipient("tom@example.org"))
            team.Save()
            Dim pane As frmSMS = OpenPane(session)

            ' The list is expanded into its members; a contact without a mobile number is invalid and not counted.
            PickFromAddressBook(pane, "Anna", "Team", "Eva")
            ' Each number loses its separators and its leading 0 and gains +49: "+49
            ' (0)160/9876543" becomes "+491609876543".
            Dim picked As String() = {"+491711234567|Berg, Anna|True", "|Ohne, Eva|False", "+491609876543|Muster, Max|True", "+4915211122233|Klein, Tom|True"}
            Assert.Equal(picked, Rows(pane))
            ' Four rows are listed but only valid ones count: Eva's row is invalid, giving 3.
            Assert.Equal("3 Empfänger", pane.lblInfo_Empfänger.Text)

            ' A number typed into the new row, and one edited in an invalid row.
            TypeNumber(pane, 4, "030 123456-7")
            TypeNumber(pane, 1, "0049 170 5550000")
            ' Eva's row keeps its name and turns valid: the leading "00" becomes "+", giving
            ' "+491705550000".
            picked(1) = "+491705550000|Ohne, Eva|True"
            Assert.Equal(picked.Concat({"+49301234567||True"}), Rows(pane))
            ' All five rows are now valid.
            Assert.Equal("5 Empfänger", pane.lblInfo_Empfänger.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheTextLosesLeadingDoubleBlanksAndLineBreaksAndIsCounted()
        Using session As New HostFixture("14.0.0.0")
            Dim pane As frmSMS = OpenPane(session)
            ' Enter in the text box puts the platform's line break.
            pane.txtText.Text = "  Treffen  um" & Environment.NewLine & "10 Uhr."
            ' Leading blanks go, a double blank becomes one and the line break becomes a blank,
            ' leaving 18 characters: 7 for "Treffen", 1, 2 for "um", 1, 2 for "10", 1 and 4 for
            ' "Uhr.".
            Assert.Equal("Treffen um 10 Uhr.", pane.txtText.Text)
            Assert.Equal("18 Zeichen = 1 SMS", pane.lblInfo_SMS.Text)
        End Using
    End Sub

    ''' <summary>Separators go, a leading "00" becomes "+", a leading "0" the dialling code, and a "0" after the code goes; anything else than digits makes the number invalid.</summary>
    <Theory>
    <InlineData("+49", "0171 1234567", "+491711234567", True)>
    <InlineData("+49", "0049 (171) 123-4567", "+491711234567", True)>
    <InlineData("+49", "+49 (0)171/1234567", "+491711234567", True)>
    <InlineData("+43", "0664\1234567", "+436641234567", True)>
    <InlineData("+49", "41 79 1234567", "+41791234567", True)>
    <InlineData("+49", "+39 06 12345678", "+390612345678", True)>
    <InlineData("+49", "0171 123456a", "0171 123456a", False)>
    Public Sub NumbersAreNormalisedToTheInternationalFormatOrMarkedInvalid(code As String, typed As String, number As String, valid As Boolean)
        ' The prepare action writes DiallingCode before the host starts, so the pane opens with
        ' that code. With "+43", "0664\1234567" loses the backslash and its leading 0 becomes
        ' "+43". With "+49", "41 79 1234567" has no leading 0 and only gains "+".
        Using session As New HostFixture("14.0.0.0", Sub() Registry.CurrentUser.CreateSubKey(HostFixture.SettingsKey & "\garnovexSMS").SetValue("DiallingCode", code))
            Dim pane As frmSMS = OpenPane(session)
            TypeNumber(pane, 0, typed)
            ' The grid holds just this row with an empty name; an invalid number keeps the text as
            ' typed.
            Assert.Equal({number & "||" & valid}, Rows(pane))
            ' The counter counts valid rows only, so an invalid number shows 0.
            Assert.Equal(If(valid, "1", "0") & " Empfänger", pane.lblInfo_Empfänger.Text)
        End Using
    End Sub

    ''' <summary>
    ''' The SMS count is the length divided by 160, rounded up: 161 gives 2 and 321 gives 3.
    ''' </summary>
    <Theory>
    <InlineData(1, "1 Zeichen = 1 SMS")>
    <InlineData(160, "160 Zeichen = 1 SMS")>
    <InlineData(161, "161 Zeichen = 2 SMS")>
    <InlineData(320, "320 Zeichen = 2 SMS")>
    <InlineData(321, "321 Zeichen = 3 SMS")>
    Public Sub EachStarted160CharactersAreOneSMS(length As Integer, counted As String)
        Using session As New HostFixture("14.0.0.0")
            Dim pane As frmSMS = OpenPane(session)
            ' Setting Text directly fires the same change handling that updates the counter.
            pane.txtText.Text = New String("x"c, length)
            Assert.Equal(counted, pane.lblInfo_SMS.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheRecipientsAndResetAlsoTheText()
        Using session As New HostFixture("14.0.0.0")
            Dim pane As frmSMS = OpenPane(session)
            TypeNumber(pane, 0, "0171 1234567")
            TypeNumber(pane, 1, "0171 7654321")
            pane.txtText.Text = "Hallo"
            Assert.Equal("2 Empfänger", pane.lblInfo_Empfänger.Text)

            ' Clear empties the grid and the counter but leaves the text.
            pane.btnClear.PerformClick()
            Assert.Empty(Rows(pane))
            Assert.Equal("0 Empfänger", pane.lblInfo_Empfänger.Text)
            Assert.Equal("Hallo", pane.txtText.Text)

            TypeNumber(pane, 0, "0171 1234567")
            ' Reset also empties the text, so both label counts drop to 0.
            pane.btnReset.PerformClick()
            Assert.Empty(Rows(pane))
            Assert.Equal("", pane.txtText.Text)
            Assert.Equal("0 Zeichen = 0 SMS", pane.lblInfo_SMS.Text)
        End Using
    End Sub

    ''' <summary>Send/receive: Outlook 2007's command-bar button, else the session's SendAndReceive.</summary>
    <Theory>
    <InlineData("14.0.0.0")>
    <InlineData("12.0.0.0")>
    Public Sub SendMailsTheGatewayWithTheLicenceKeyTriggersSendReceiveAndKeepsTheSender(version As String)
        Using session As New HostFixture(version)
            ' A mail waiting in the Outbox goes out with send/receive.
            Dim waiting = DirectCast(Folder(session, Outlook.OlDefaultFolders.olFolderOutbox).Items.Add(), Outlook.MailItem)
            waiting.Subject = "waiting"
            waiting.Save()
            Dim pane As frmSMS = OpenPane(session)
            ' The blanks around the sender are trimmed in the gateway body but stored as typed, as
            ' checked after reopening the pane.
            pane.txtAbsender.Text = " Firma.example "
            TypeNumber(pane, 0, "0171 1234567")
            TypeNumber(pane, 1, "0160 9876543")
            ' The invalid third row is left out of the recipients the gateway mail carries.
            TypeNumber(pane, 2, "keine Nummer")
            pane.txtText.Text = "Treffen um 10 Uhr."

            ' The only window shown is the success message box, read as "caption: text".
            Assert.Equal({"valroTra - Outlook AddIn Suite: EMail wurde erfolgreich versendet."}, Send(pane))

            Dim sent As Outlook.Items = Folder(session, Outlook.OlDefaultFolders.olFolderSentMail).Items
            ' On this fresh install the gateway mail goes out with the subject "Trial-Version",
            ' beside the waiting mail.
            Assert.Equal({"Trial-Version", "waiting"}, sent.Cast(Of Outlook.MailItem)().Select(Function(m) m.Subject).OrderBy(Function(s) s))
            Dim gateway = sent.Cast(Of Outlook.MailItem)().Single(Function(m) m.Subject = "Trial-Version")
            Assert.Equal("relay@messaging.example", gateway.Recipients(1).Address)
            Assert.Equal(Outlook.OlBodyFormat.olFormatPlain, gateway.BodyFormat)
            ' Plain text with three tagged lines joined by CRLF; the valid numbers are joined by
            ' ";" in grid order.
            Assert.Equal("<Sender>Firma.example</Sender>" & vbCrLf & "<Recipient>+491711234567;+491609876543</Recipient>" & vbCrLf & "<Message>Treffen um 10 Uhr.</Message>", gateway.Body)
            Assert.Equal(0, Folder(session, Outlook.OlDefaultFolders.olFolderOutbox).Items.Count)

            ' The next pane shows the sender as stored.
            session.Explorer.CurrentFolder = Folder(session, Outlook.OlDefaultFolders.olFolderInbox)
            ' The pane opened after the folder switch reads the stored sender, blanks included.
            Assert.Equal(" Firma.example ", OpenPane(session).txtAbsender.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("", "0171 1234567", "Hallo", "Es wurde kein Absender angegeben.")>
    <InlineData("Firma", "", "Hallo", "Es wurde kein gültiger Empfänger angegeben.")>
    <InlineData("Firma", "0171 12345x", "Hallo", "Es wurde kein gültiger Empfänger angegeben.")>
    <InlineData("Firma", "0171 1234567", "  ", "Es wurde kein Text eingegeben.")>
    Public Sub SendRefusesAMissingSenderValidRecipientOrTextButStoresTheSender(sender As String, number As String, text As String, message As String)
        Using session As New HostFixture("14.0.0.0")
            Dim pane As frmSMS = OpenPane(session)
            pane.txtAbsender.Text = sender
            ' An empty number leaves the grid with only its new row, so no valid recipient exists.
            If number <> "" Then TypeNumber(pane, 0, number)
            pane.txtText.Text = text

            Assert.Equal({"valroTra - Outlook AddIn Suite: " & message}, Send(pane))
            Assert.Equal(0, Folder(session, Outlook.OlDefaultFolders.olFolderSentMail).Items.Count)
            ' The sender is stored even though sending was refused; a text of only blanks counts
            ' as no text.
            Assert.Equal(sender, Registry.CurrentUser.OpenSubKey(HostFixture.SettingsKey & "\garnovexSMS").GetValue("Originator"))
        End Using
    End Sub

    ''' <summary>The configuration dialog saves the dialling code as typed, a leading "00" as "+"; numbers then take it.</summary>
    <Theory>
    <InlineData("0049", "+49", "+491711234567")>
    <InlineData("00500", "+500", "+5001711234567")>
    <InlineData("+43", "+43", "+431711234567")>
    <InlineData("", "+49", "+491711234567")>
    Public Sub TheConfigurationSavesTheDiallingCode(typed As String, saved As String, number As String)
        Using session As New HostFixture("14.0.0.0")
            Dim pane As frmSMS = OpenPane(session)
            Dim shown As String = Nothing
            ' The answer runs inside the dialog and reads its caption and preset code before
            ' overwriting the code and saving.
            HostFixture.Run(Sub() pane.btnKonfiguration.PerformClick(),
                Sub(f)
                    Dim config = DirectCast(f, frmSMS_Config)
                    shown = config.Text & " " & config.txtLandesvorwahl.Text
                    config.txtLandesvorwahl.Text = typed
                    config.btnSpeichern.PerformClick()
                End Sub)
            ' A fresh install presets "+49".
            Assert.Equal("garnovexSMS - Konfiguration +49", shown)

            ' "0049" is saved as "+49", "00500" as "+500", and an empty entry falls back to "+49".
            Assert.Equal(saved, DiallingCode)
            TypeNumber(pane, 0, "0171 1234567")
            ' The new code applies to the next typed number without reopening the pane: with
            ' "+500", "0171 1234567" becomes "+5001711234567".
            Assert.Equal(number, pane.grdEmpfänger.Rows(0).Cells(0).Value)
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingToSentItemsFilesTheSentGatewayMailsWithoutAttachmentsInGesendeteSMS()
        Using session As New HostFixture("14.0.0.0")
            Dim sentItems As Outlook.MAPIFolder = Folder(session, Outlook.OlDefaultFolders.olFolderSentMail)
            Dim pane As frmSMS = OpenPane(session)
            TypeNumber(pane, 0, "0171 1234567")
            pane.txtText.Text = "Hallo"
            Send(pane)
            ' A gateway mail with an attachment, and another mail, stay.
            Dim file As String = Path.Combine(HostFixture.DataFolder, "a.txt")
            IO.File.WriteAllText(file, "a")
            ' A gateway-subject mail with an attachment and a mail with another subject are both
            ' expected to stay in Sent Items.
            For Each subject As String In {"Trial-Version", "Other"}
                Dim mail = DirectCast(session.Host.Application.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
                mail.Subject = subject
                If subject <> "Other" Then mail.Attachments.Add(file)
                mail.Send()
            Next
            ' Marking every sent mail unread shows that filing marks the moved mail read.
            For Each mail As Outlook.MailItem In sentItems.Items
                mail.UnRead = True
            Next

            ' Switching the explorer to Sent Items is what files the gateway mail;
            ' Folders("Gesendete SMS") fails unless the subfolder now exists.
            session.Explorer.CurrentFolder = sentItems
            Dim filed As Outlook.MAPIFolder = sentItems.Folders("Gesendete SMS")
            Dim sms = filed.Items.Cast(Of Outlook.MailItem)().Single()
            ' Only the pane's mail was moved; with no sender typed, its body carries the default
            ' sender.
            Assert.StartsWith("<Sender>GarbeVio</Sender>", sms.Body)
            Assert.False(sms.UnRead)
            Assert.Equal({"Other", "Trial-Version"}, sentItems.Items.Cast(Of Outlook.MailItem)().Select(Function(m) m.Subject).OrderBy(Function(s) s))

            ' Switching into the subfolder itself files too; the folder is not created again.
            session.Explorer.CurrentFolder = Folder(session, Outlook.OlDefaultFolders.olFolderInbox)
            ' Leaving and re-entering Sent Items, then sending again, leaves a second gateway mail
            ' for the next switch to file.
            session.Explorer.CurrentFolder = sentItems
            pane = OpenPane(session)
            TypeNumber(pane, 0, "0171 1234567")
            pane.txtText.Text = "Hallo"
            Send(pane)
            session.Explorer.CurrentFolder = filed
            ' Entering the subfolder itself filed the second mail beside the first.
            Assert.Equal(2, filed.Items.Count)
            ' Filing again reused the existing subfolder rather than creating another.
            Assert.Equal(1, sentItems.Folders.Count)
        End Using
    End Sub

End Class
