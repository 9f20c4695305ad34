' Drives the hosted add-in through its settings page (in the host's options dialog and in the
' dialog of the ribbon group), its licence display, its language files, its error report and its
' registration, and checks what each one shows or writes. Each test creates what it needs first:
' language files in the folder beside the add-in, settings and registry values set in the lambda
' handed to the HostFixture constructor, or data files. It then reads the resulting windows,
' controls and settings. Anything placed outside the session, such as language files or registry
' values, is removed in a Finally block so that later tests start from the built-in state.
Imports System.IO
Imports Microsoft.Win32
Imports OutlookHost
Imports Xunit

''' <summary>
''' The settings page (Outlook's options and the ribbon group's dialog), the licence display, the language files,
''' the error report and the registration, through the add-in started in the host.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Language files are XML files in a "Language" folder next to the add-in file, and each file's
    ''' name without ".xml" is the language the combo box lists. Tests put temporary files here with
    ''' the process ID in the name, so runs in parallel processes cannot overwrite each other's
    ''' files.
    ''' </summary>
    Private Shared ReadOnly LanguageFolder As String = Path.Combine(Path.GetDirectoryName(HostFixture.AddinFile), "Language")
    Private Const OutlookKey As String = "Software\Microsoft\Office\{0}\Outlook"

    ''' <summary>The settings page of the ribbon group's dialog, shown and closed again as the host's Click does.</summary>
    Private Shared Function OpenSettings(session As HostFixture) As ucValroTra_PropertyPage
        ' Click returns the windows that the button opened, and Single requires that the group
        ' button opens exactly one dialog.
        Dim dialog As Form = session.Click(session.Addin.btnValroTraGroup).Single()
        ' The property page is found among the controls that HostFixture.All yields for the
        ' dialog, and Single fails if the page is missing or appears twice.
        Return HostFixture.All(dialog).OfType(Of ucValroTra_PropertyPage)().Single()
    End Function

    ''' <summary>Answers a file dialog with file, as a user types the name and presses Open.</summary>
    Private Shared Function ChooseFile(file As String) As Action(Of Form)
        ' The returned handler is passed to HostFixture.Run and answers the file dialog that a
        ' click opens.
        Return Sub(dialog)
                   ' The editable name box is taken to be the first combo box with the DropDown
                   ' style.
                   HostFixture.All(dialog).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                   ' The "&" access-key marker is removed from button texts so that a caption such
                   ' as "&Open" still matches.
                   HostFixture.All(dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub SettingsChangedOnTheOptionsPageTakeEffectOnTheNextStart()
        ' A partly translated language file: what it lacks keeps the built-in text.
        Dim language As String = "Test" & Process.GetCurrentProcess().Id.ToString()
        Dim file As String = Path.Combine(LanguageFolder, language & ".xml")
        ' Only TXT0001 of General and TXT0001 of the SMS section are translated, so every other
        ' text must come from the built-in German set.
        IO.File.WriteAllText(file, "<valroTra><General><TXT0001>Language</TXT0001></General><garnovexSMS><TXT0001>Send text messages</TXT0001></garnovexSMS></valroTra>")
        ' The Finally block deletes the file even when an assertion fails, so other tests still
        ' see only the shipped language.
        Try
            Using session As New HostFixture("14.0.0.0")
                Dim a As OutlookAddIn = session.Addin
                Using options As Form = session.Window.CreateOptionsDialog()
                    options.Show()
                    Dim page As ucValroTra_PropertyPage = HostFixture.All(options).OfType(Of ucValroTra_PropertyPage)().Single()
                    ' The two lists are compared sorted because the order of the combo box is not
                    ' what is under test; only the shipped Deutsch and the test's file may appear.
                    Assert.Equal({"Deutsch", language}.OrderBy(Function(s) s), page.cboSprache.Items.Cast(Of String)().OrderBy(Function(s) s))
                    Assert.Equal("Deutsch", page.cboSprache.SelectedItem)

                    ' Choosing a language tells that Outlook must restart.
                    Dim notices As List(Of Form) = HostFixture.Run(Sub() page.cboSprache.SelectedItem = language)
                    ' Changing the selection must open exactly one window, the notice carrying the
                    ' add-in's message caption.
                    Assert.Equal(strMessagesBoxCaption, notices.Single().Text)
                    page.chkShowWorkflow.Checked = False
                    page.chkFips.Checked = True
                End Using

                ' Until the restart the add-in goes on as it started.
                Assert.NotNull(session.Button(a.btnWorkflow2))
                ' A tooltip is the module name, a line feed, then the localized description, which
                ' here is still the German built-in text.
                Assert.Equal("garnovexSMS" & vbLf & "SMS versenden", session.Button(a.btnSMS2).ToolTipText)

                ' After Restart the variable a must be read again from session.Addin, because the
                ' buttons are looked up on the new add-in instance.
                session.Restart()
                a = session.Addin
                Assert.Null(session.Button(a.btnWorkflow2))
                Assert.Equal("garnovexSMS" & vbLf & "Send text messages", session.Button(a.btnSMS2).ToolTipText)
                ' TXT0115 is missing from the partial file, so the tooltip must equal the built-in
                ' text that a fresh clsLanguages holds.
                Assert.Equal("garnovexAbsence" & vbLf & New clsLanguages().garnovexAbsence.TXT0115, session.Button(a.btnAbsence2).ToolTipText)
                Assert.True(IsFipsEncoded)

                Dim shown As ucValroTra_PropertyPage = OpenSettings(session)
                Assert.Equal("Language", shown.grpSprache.Text)
                Assert.Equal(language, shown.cboSprache.SelectedItem)
                ' The order is SMS, Workflow, Absence, TimeCatcher, FIPS; only Workflow was
                ' cleared on the options page before the restart.
                Assert.Equal({True, False, True, True, True}, {shown.chkShowSMS, shown.chkShowWorkflow, shown.chkShowAbsence, shown.chkShowTimeCatcher, shown.chkFips}.Select(Function(c) c.Checked))
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>Without a licence that can be read the display shows the unlicensed defaults and the modules stay in their trial.</summary>
    <Theory>
    <InlineData(Nothing, False)>
    <InlineData("missing.lic", False)>
    <InlineData("random.lic", False)>
    <InlineData("random.lic", True)>
    Public Sub WithoutALicenceThatDecryptsTheDisplayShowsTheUnlicensedDefaults(licence As String, fips As Boolean)
        ' Nothing leaves LicenseFile unset, while "missing.lic" is a path that nobody creates.
        Dim file As String = If(licence Is Nothing, Nothing, Path.Combine(HostFixture.DataFolder, licence))
        Using session As New HostFixture("14.0.0.0", Sub()
                                                         If file IsNot Nothing Then LicenseFile = file
                                                         IsFipsEncoded = fips
                                                         ' A file that is no licence: random bytes.
                                                         If licence = "random.lic" Then IO.File.WriteAllBytes(file, Enumerable.Range(0, 300).Select(Function(i) CByte(i * 37 Mod 256)).ToArray())
                                                     End Sub)
            Dim page As ucValroTra_PropertyPage = OpenSettings(session)
            Dim display As ucLizenz = page.ucLizenz1
            ' The path box echoes the configured licence path, or stays empty when none was set.
            Assert.Equal(If(file, ""), page.txtLizenzdatei.Text)
            Assert.Equal({"Shareware", "Trial-Version", "0", "0"}, {display.txtLizenznehmer.Text, display.txtLizenzKey.Text, display.txtVersionMajor.Text, display.txtVersionMinor.Text})
            Dim trial As String = "Trial-Version (ExpiryDate: " & GetExpiryDate() & ")"
            ' Cells 1 and 2 of each row are flattened into name/status pairs. The SMS module
            ' reports its free-message version, while the other three show the trial text with the
            ' expiry date.
            Assert.Equal({"garnovexSMS", "3 Free-SMS Version", "garnovexWorkflow", trial, "garnovexAbsence", trial, "garnovexTimeCatcher", trial},
                         display.grdLizenz.Rows.Cast(Of DataGridViewRow)().SelectMany(Function(r) {r.Cells(1).Value, r.Cells(2).Value}))
            ' Same requires each status cell to hold the very Image instance of the cross picture,
            ' not just an equal one.
            Assert.All(display.grdLizenz.Rows.Cast(Of DataGridViewRow)(), Sub(r) Assert.Same(display.picCross.Image, r.Cells(3).Value))

            ' What the modules check: no module licensed, no users; the SMS go out as a trial.
            Dim lizenz As New clsLizenz(LicenseFile)
            ' Run returns the windows that Load opened; an empty list means an unreadable licence
            ' is not reported to the user.
            Assert.Empty(HostFixture.Run(AddressOf lizenz.Load))
            Assert.Equal({"Shareware", "<n.a.>"}, {lizenz.Lizenznehmer, lizenz.Lizenzkey})
            Assert.Equal({False, False, False, False}, {lizenz.garnovexSMS_IsLicensed, lizenz.garnovexWorkflow_IsLicensed, lizenz.garnovexAbsence_IsLicensed, lizenz.garnovexTimeCatcher_IsLicensed})
            Assert.Equal({0, 0, 0}, {lizenz.garnovexWorkflow_ManagedUser, lizenz.garnovexAbsence_ManagedUser, lizenz.garnovexTimeCatcher_ManagedUser})
            Assert.Equal("Trial-Version", GetLicenseKey())
        End Using
    End Sub

    ''' <summary>
    ''' AllowChangeLicenseFile "NO" disables the licence-file button; with no value written the
    ''' button stays enabled.
    ''' </summary>
    <Theory>
    <InlineData(Nothing, True)>
    <InlineData("NO", False)>
    Public Sub TheLicenceFileIsChosenOnThePageUnlessAllowChangeLicenseFileForbidsIt(allow As String, chosen As Boolean)
        Dim file As String = Path.Combine(HostFixture.DataFolder, "chosen.lic")
        Using session As New HostFixture("14.0.0.0", Sub()
                                                         If allow IsNot Nothing Then Registry.CurrentUser.CreateSubKey(HostFixture.SettingsKey & "\General").SetValue("AllowChangeLicenseFile", allow)
                                                         ' The chosen file holds plain text that is not a
                                                         ' licence, so the display stays on Shareware in both
                                                         ' cases.
                                                         IO.File.WriteAllText(file, "no licence")
                                                     End Sub)
            Using options As Form = session.Window.CreateOptionsDialog()
                options.Show()
                Dim page As ucValroTra_PropertyPage = HostFixture.All(options).OfType(Of ucValroTra_PropertyPage)().Single()
                Assert.Equal(chosen, page.btnLizenzdatei.Enabled)

                ' A disabled button ignores PerformClick, so no file dialog opens (count 0); an
                ' enabled one opens exactly one, which ChooseFile answers.
                Assert.Equal(If(chosen, 1, 0), HostFixture.Run(AddressOf page.btnLizenzdatei.PerformClick, ChooseFile(file)).Count)
                Assert.Equal(If(chosen, file, ""), page.txtLizenzdatei.Text)
                Assert.Equal("Shareware", page.ucLizenz1.txtLizenznehmer.Text)
            End Using
            ' This is read after the options dialog is disposed: the chosen path is kept only when
            ' choosing was allowed, otherwise LicenseFile is still Nothing.
            Assert.Equal(If(chosen, file, Nothing), LicenseFile)
        End Using
    End Sub

    <Fact>
    Public Sub TheShippedGermanFileIsWhatSaveXMLWritesFromTheBuiltInTexts()
        ' The process ID keeps the output name distinct from the shipped Deutsch.xml, which is
        ' compared against it.
        Dim language As String = "Saved" & Process.GetCurrentProcess().Id.ToString()
        Using session As New HostFixture("14.0.0.0")
            Try
                ' LoadXML names the file SaveXML writes.
                clsLanguages.LoadXML(language)
                Call New clsLanguages().SaveXML()
                ' The comparison is byte for byte, so any change to the built-in texts or to
                ' SaveXML's formatting must also be made in the shipped German file.
                Assert.Equal(IO.File.ReadAllBytes(Path.Combine(LanguageFolder, "Deutsch.xml")), IO.File.ReadAllBytes(Path.Combine(LanguageFolder, language & ".xml")))
            Finally
                IO.File.Delete(Path.Combine(LanguageFolder, language & ".xml"))
            End Try
        End Using
    End Sub

    ''' <summary>An unknown language (no file) or a file that is no language file: the add-in shows its built-in texts.</summary>
    <Theory>
    <InlineData(Nothing)>
    <InlineData("<valroTra><garnovexSMS><TXT0001>Send text")>
    <InlineData("<texts><garnovexSMS><TXT0001>Send text messages</TXT0001></garnovexSMS></texts>")>
    Public Sub AnUnknownLanguageOrABrokenFileFallsBackToTheBuiltInTexts(content As String)
        Dim language As String = "Unknown" & Process.GetCurrentProcess().Id.ToString()
        Dim file As String = Path.Combine(LanguageFolder, language & ".xml")
        ' Nothing writes no file at all. The second value is truncated XML, and the third has a
        ' root other than valroTra.
        If content IsNot Nothing Then IO.File.WriteAllText(file, content)
        Try
            ' The language setting is set in the setup lambda handed to the session, before the
            ' add-in's buttons are read.
            Using session As New HostFixture("14.0.0.0", Sub() modSettings.Language = language)
                Assert.Equal("garnovexSMS" & vbLf & "SMS versenden", session.Button(session.Addin.btnSMS2).ToolTipText)
                Dim page As ucValroTra_PropertyPage = OpenSettings(session)
                ' "Sprache" is the built-in German title, proving that the broken file's texts
                ' were not used.
                Assert.Equal("Sprache", page.grpSprache.Text)
                ' With no file the language is not in the list, so nothing is selected. A file
                ' that exists is listed and selected even when its content is rejected.
                Assert.Equal(If(content Is Nothing, Nothing, language), page.cboSprache.SelectedItem)
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>
    ''' A kinds-of-application file with a line that lacks its "|": opening Workflow shows the error report.
    ''' Outlook 2010 reads its bitness from the registry; Outlook 2007 is always 32-bit.
    ''' </summary>
    <Theory>
    <InlineData("14.0.0.0", "64-Bit")>
    <InlineData("12.0.0.0", "32-Bit")>
    Public Sub AnErrorShowsItsReportWithTheAddinOutlookAndSystemVersions(version As String, bitness As String)
        Dim kinds As String = Path.Combine(HostFixture.DataFolder, "kinds.txt")
        Dim outlook As String = String.Format(OutlookKey, version.Substring(0, 4))
        Try
            Using session As New HostFixture(version, Sub()
                                                          ' The second line has no "|", so splitting it yields
                                                          ' one part. The IndexOutOfRangeException and the
                                                          ' FillKindsOfApplicationList frame asserted below
                                                          ' come from this line.
                                                          IO.File.WriteAllText(kinds, "1|Urlaub" & vbCrLf & "Sonderurlaub" & vbCrLf)
                                                          KindsOfApplicationFile = kinds
                                                          ' x64 is written for both versions; the 12.0 case
                                                          ' must still report 32-Bit.
                                                          Registry.LocalMachine.CreateSubKey(outlook).SetValue("Bitness", "x64")
                                                      End Sub)
                Dim a As OutlookAddIn = session.Addin
                ' Hosts without a ribbon expose the command as the toolbar button btnWorkflow
                ' instead of btnWorkflow2.
                Dim dialogs As List(Of Form) = If(session.Host.HasRibbon, session.Click(a.btnWorkflow2), session.Click(a.btnWorkflow))

                Dim report As frmErrorMessage = Assert.IsType(Of frmErrorMessage)(dialogs.Single())
                ' The text is split on CRLF with empty entries kept, because blank lines separate
                ' the report's sections.
                Dim lines As String() = report.MessageText.Split({vbCrLf}, StringSplitOptions.None)
                Assert.Equal({"-- valroTraInfo --",
                              "valroTra - Outlook AddIn Suite " & FileVersionInfo.GetVersionInfo(HostFixture.AddinFile).FileVersion, "",
                              "-- WindowsInfo --",
                              Environment.OSVersion.ToString() & "  (" & If(Environment.Is64BitOperatingSystem, "64-bit", "32-bit") & ")", "",
                              "-- OfficeInfo --",
                              "Outlook " & version & "  (" & bitness & ")", "",
                              "-- Exception --",
                              "ExceptionType: System.IndexOutOfRangeException"}, lines.Take(11))
                ' Only the prefix of the stack-trace line is checked, since the frames depend on
                ' the build.
                Assert.StartsWith("StackTrace: ", lines(12))
                Assert.Contains("FillKindsOfApplicationList", report.MessageText)
                ' The pane opens all the same.
                Assert.IsType(Of frmWorkflowAntrag)(session.Pane())
            End Using
        Finally
            ' DeleteValue with False does not throw when the value is already gone, for example
            ' when the session failed before writing it.
            Registry.LocalMachine.CreateSubKey(outlook).DeleteValue("Bitness", False)
        End Try
    End Sub

    <Fact>
    Public Sub RegistrationWritesTheAddinKeyAndACodeBaseThatLeadsToTheDllFolder()
        Dim addinKey As String = AddinHost.AddinsKey & "\" & HostFixture.ProgId
        ' Register runs outside the Try, so Unregister runs only after a registration that
        ' succeeded.
        AddinHost.Register(HostFixture.AddinFile)
        Try
            ' Registered for all users.
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(addinKey)
                Assert.Equal({3, "valroTra - Outlook AddIn Suite"}, {key.GetValue("LoadBehavior"), key.GetValue("FriendlyName")})
            End Using
            ' The add-in key must exist only under LocalMachine, not under CurrentUser.
            Assert.Null(Registry.CurrentUser.OpenSubKey(addinKey))
            Assert.Contains(HostFixture.ProgId, AddinHost.RegisteredAddins(), StringComparer.OrdinalIgnoreCase)

            ' GetAssemblyPath must return the add-in folder with backslashes and a trailing
            ' backslash; forward slashes are replaced so that both paths have the same form.
            Assert.Equal(Path.GetDirectoryName(HostFixture.AddinFile).Replace("/", "\") & "\", GetAssemblyPath())
            Assert.True(Directory.Exists(GetLanguagePath()))
        Finally
            AddinHost.Unregister(HostFixture.AddinFile)
        End Try
        Assert.Null(Registry.LocalMachine.OpenSubKey(addinKey))
        ' After Unregister both the add-in key and the add-in's class key under CLSID must be
        ' gone.
        Assert.Null(Registry.ClassesRoot.OpenSubKey("CLSID\{54A79D25-79CD-4338-894A-F38E5DF02D82}"))
    End Sub

End Class
