' Checks what the add-in does at startup by loading it through HostFixture, which takes a host
' version string and an optional setup action that writes registry settings for startup to read.
' Each test wraps the fixture in a Using block so it is disposed after the checks. Inside, a test
' looks up the bar or ribbon buttons the add-in created, presses them through the fixture, and
' inspects the windows that open, the pane placed in the view area and the files in the data
' folder.
Imports System.IO
Imports Xunit

''' <summary>The add-in's start-up jobs, through the add-in as the Outlook host registers, loads and connects it.</summary>
Public Class StartupTests

    ''' <summary>
    ''' Module order. The bar, ribbon and tip arrays below are built in this same order, so one
    ''' index addresses the same module in each. The name also forms the expected tooltip prefix and
    ''' matches the module argument of each case.
    ''' </summary>
    Private Shared ReadOnly Modules As String() = {"SMS", "Workflow", "Absence", "TimeCatcher"}

    <Theory>
    <InlineData("14.0.0.0", "Workflow")>
    <InlineData("12.0.0.0", "Absence")>
    Public Sub StartupShowsTheButtonsOfItsOutlookVersionWithTheirLanguageTipsUnlessSwitchedOff(version As String, switchedOff As String)
        ' The setup writes ShowButtonGarnovex plus the module name (for example
        ' ShowButtonGarnovexWorkflow) as NO under the General subkey. CreateSubKey opens the key
        ' if it already exists.
        Using session As New HostFixture(version, Sub() Microsoft.Win32.Registry.CurrentUser.CreateSubKey(HostFixture.SettingsKey & "\General").SetValue("ShowButtonGarnovex" & switchedOff, "NO"))
            Dim a As OutlookAddIn = session.Addin
            Dim bar = {a.btnSMS, a.btnWorkflow, a.btnAbsence, a.btnTimeCatcher}
            Dim ribbon = {a.btnSMS2, a.btnWorkflow2, a.btnAbsence2, a.btnTimeCatcher2}
            ' The Absence tip uses a different text key from the other three. Pinning the SMS tip
            ' to a fixed string shows that the language texts were really loaded, not merely that
            ' a tip equals itself.
            Dim tips = {a.objLang.garnovexSMS.TXT0001, a.objLang.garnovexWorkflow.TXT0001, a.objLang.garnovexAbsence.TXT0115, a.objLang.garnovexTimeCatcher.TXT0001}
            Assert.Equal("SMS versenden", tips(0))

            For i As Integer = 0 To Modules.Length - 1
                Dim shown As ToolStripItem
                Dim tip As String
                ' Only one button set may exist. With a ribbon, the bar button must be absent, and
                ' title and tip sit on two lines (garnovexSMS, line feed, SMS versenden). Without
                ' a ribbon, they are joined by " - ".
                If session.Host.HasRibbon Then
                    Assert.Null(session.Button(bar(i)))
                    shown = session.Button(ribbon(i))
                    tip = "garnovex" & Modules(i) & vbLf & tips(i)
                Else
                    Assert.Null(session.Button(ribbon(i)))
                    shown = session.Button(bar(i))
                    tip = "garnovex" & Modules(i) & " - " & tips(i)
                End If
                ' A switched-off module has no button in either set, so Button returns Nothing for
                ' it.
                If Modules(i) = switchedOff Then
                    Assert.Null(shown)
                Else
                    Assert.Equal(tip, shown.ToolTipText)
                End If
            Next
            ' Not the vendor's machine: no licence button.
            Assert.Null(session.Button(a.btnLizenzErstellen))
            Assert.Null(session.Button(a.btnLizenzErstellen2))
        End Using
    End Sub

    <Theory>
    <InlineData("SMS", GetType(frmSMS))>
    <InlineData("Workflow", GetType(frmWorkflowAntrag), "KindsOfApplication.txt", "HolidayList.txt")>
    <InlineData("Absence", GetType(frmAbsenceMain), "garnovexAbsence_AbsenceDesignAndConfig.xml", "garnovexAbsence_PersonalList.xml", "KindsOfAbsence.txt", "HolidayList.txt")>
    <InlineData("TimeCatcher", GetType(frmTimeCatcherMain))>
    Public Sub EachButtonOpensItsPaneInTheViewAreaWithItsTemplateFilesCopied(name As String, pane As Type, ParamArray copied As String())
        Using session As New HostFixture("14.0.0.0")
            Dim a As OutlookAddIn = session.Addin
            ' Picks the ribbon button at the module's index in Modules. A name spelled differently
            ' from Modules gives index -1 and an out-of-range exception.
            Dim button = {a.btnSMS2, a.btnWorkflow2, a.btnAbsence2, a.btnTimeCatcher2}(Array.IndexOf(Modules, name))

            ' No error report and, in the trial of a fresh install, no licence notice.
            Dim dialogs As List(Of Form) = session.Click(button)
            ' Comparing the texts rather than a count makes an unexpected window fail the test
            ' with its text in the message.
            Assert.Empty(dialogs.Select(AddressOf HostFixture.TextOf))

            Assert.IsType(pane, session.Pane())
            For Each file As String In copied
                Assert.True(IO.File.Exists(Path.Combine(HostFixture.DataFolder, file)), file)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AFreshInstallIsInItsTrialOf120DaysFromTheCreationOfItsFolder()
        Using session As New HostFixture("14.0.0.0")
            Dim folder As New DirectoryInfo(Path.GetDirectoryName(HostFixture.AddinFile))

            ' The expiry is 120 days after the date part of the add-in folder's creation time.
            ' GetExpiryDate and IsExpired are called unqualified.
            Assert.Equal(folder.CreationTime.Date.AddDays(120), GetExpiryDate())
            Assert.False(IsExpired())
        End Using
    End Sub

    <Fact>
    Public Sub TheDialogLauncherAndTheOptionsDialogShowTheSettingsControl()
        Using session As New HostFixture("14.0.0.0")
            ' Single fails if the launcher opens no window or more than one.
            Dim dialog As Form = session.Click(session.Addin.btnValroTraGroup).Single()
            Assert.IsType(Of frmValroTra_PropertyPage)(dialog)
            Assert.Single(HostFixture.All(dialog).OfType(Of ucValroTra_PropertyPage)())

            ' The host's Options dialog must hold exactly one tab page, titled with the suite
            ' name. Its first control is the property page, which wraps the same settings control
            ' the launcher dialog shows.
            Using options As Form = session.Window.CreateOptionsDialog()
                Dim page As TabPage = HostFixture.All(options).OfType(Of TabPage)().Single()
                Assert.Equal("valroTra - Outlook AddIn Suite", page.Text)
                Assert.IsType(Of valroTra_PropertyPage)(page.Controls(0))
                Assert.Single(HostFixture.All(page).OfType(Of ucValroTra_PropertyPage)())
            End Using
        End Using
    End Sub

End Class
