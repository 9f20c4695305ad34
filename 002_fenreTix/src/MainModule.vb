' Drives an Outlook add-in setup in four steps. It picks the 64-bit or 32-bit installer package
' next to the executable, based on the bitness Outlook has registered. It then waits until no
' Outlook process is running, removes earlier installed products whose product codes are listed,
' and launches msiexec on the chosen package. Main runs these steps in a fixed order and stops if
' the package is missing or the user cancels while Outlook is open. The chosen package is stored
' in a module field that the final install step reads, so the check must run first. Every routine
' uses On Error Resume Next, so a runtime error skips the failing statement instead of ending the
' setup.
Imports Microsoft.Win32
Imports System.Windows.Forms

Module MainModule
    ''' <summary>
    ''' Set by IsCorrectlySetupSelected and read by InstallCurrentVersion; it stays Nothing if the
    ''' selection check never ran.
    ''' </summary>
    Private myFileData As System.IO.FileInfo

    ''' <summary>
    ''' The uninstall and install steps run only when the package file exists and Outlook is closed.
    ''' </summary>
    Public Sub Main()
        On Error Resume Next

        '1. Auf richtige Releaseversion testen
        If IsCorrectlySetupSelected() = False Then
            Exit Sub
        End If


        '2. Outlook beenden lassen
        If IsOutlookStarted() = True Then
            Exit Sub
        End If

        '3. alte AddIn's deinstallieren
        Call UninstallPreviousVersion()

        '4. neue Version installieren
        Call InstallCurrentVersion()
    End Sub


    Private Function IsNet4FrameworkInstalled() As Boolean
        On Error Resume Next

        Dim strProductCode As String
        Dim isFrameworkInstalled As Boolean

        Dim oApp As Object = CreateObject("WindowsInstaller.Installer")
        Dim oApp_Products = oApp.Products
        For Each strProductCode In oApp_Products
            Select Case strProductCode
                Case "{0A0CADCF-78DA-33C4-A350-CD51849B9702}", "{8E34682C-8118-31F1-BC4C-98CD9675E1C2}"
                    isFrameworkInstalled = True
                    Exit For
            End Select
        Next
        If isFrameworkInstalled = False Then
            MessageBox.Show("The system requirements are not complied." & vbNewLine & vbNewLine & _
            "Please install the 'Microsoft .NET Framework 4 Extended'.", "valroTra - Outlook AddIn Suite - Setup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Process.Start("http://www.microsoft.com/downloads/details.aspx?FamilyID=0a391abd-25c1-4fc0-919f-b21f31ab88b7")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns False, after showing an error box, when the package for the detected bitness is not
    ''' in the startup folder.
    ''' </summary>
    Private Function IsCorrectlySetupSelected() As Boolean
        On Error Resume Next

        Dim officeKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\14.0\Outlook")
        ' The value is trimmed and lower-cased, so "X64 " counts as x64. A missing key, a missing
        ' value or any other text all fall through to the x86 package.
        If officeKey IsNot Nothing AndAlso officeKey.GetValue("Bitness") IsNot Nothing AndAlso officeKey.GetValue("Bitness").ToString().Trim().ToLower() = "x64" Then
            myFileData = New System.IO.FileInfo(System.IO.Path.Combine(Application.StartupPath, "fenreTix_x64.data"))
            If myFileData.Exists = False Then
                MessageBox.Show("Could not found file: 'fenreTix_x64.data'" & vbNewLine & vbNewLine &
                "Please install version for x64 office-system.", "valroTra - Outlook AddIn Suite - Setup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Else
            myFileData = New System.IO.FileInfo(System.IO.Path.Combine(Application.StartupPath, "fenreTix_x86.data"))
            If myFileData.Exists = False Then
                MessageBox.Show("Could not found file: 'fenreTix_x86.data'" & vbNewLine & vbNewLine &
                "Please install version for x86 office-system.", "valroTra - Outlook AddIn Suite - Setup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the user cancels while Outlook is still running. It returns False as
    ''' soon as a scan finds no process named "outlook", with case and surrounding spaces ignored.
    ''' </summary>
    Private Function IsOutlookStarted() As Boolean
        On Error Resume Next

        Dim onePS As Process = Nothing
        Dim isOutlookFound As Boolean = False

        ' Repeats the full process scan after each Retry, so the user can close Outlook and try
        ' again without restarting the setup.
        Do
            isOutlookFound = False
            For Each onePS In Process.GetProcesses()
                If onePS.ProcessName.Trim().ToLower() = "outlook" Then
                    isOutlookFound = True
                    Exit For
                End If
            Next

            If isOutlookFound = True Then
                Dim retVal As Object = MessageBox.Show("Outlook is started." & vbNewLine & vbNewLine & _
                    "Please close Outlook before retry installation.", "valroTra - Outlook AddIn Suite - Setup", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error)
                ' MessageBox.Show returns a DialogResult, whose Cancel value matches
                ' MsgBoxResult.Cancel, so the comparison detects the Cancel button.
                If retVal = MsgBoxResult.Cancel Then
                    Return True
                End If
            Else
                Return False
            End If
        Loop
    End Function


    ''' <summary>
    ''' Uninstalls each installed product whose code appears in the list below, one at a time, and
    ''' blocks until each uninstall process exits.
    ''' </summary>
    Private Sub UninstallPreviousVersion()
        On Error Resume Next

        Dim processInstaller As Object
        Dim strProductCode As String
        Dim delCodes As String = String.Empty

        Dim oApp As Object = CreateObject("WindowsInstaller.Installer")
        Dim oApp_Products = oApp.Products

        ' Entries are joined without separators into one string; membership is tested by substring
        ' search, so separators are not needed.
        delCodes += "{A1EF7277-548A-4786-A543-2F51D5C7138C} - 3.0.2009.01 und 3.0.2009.02"
        delCodes += "{2650FCBD-57ED-4E2D-8447-4D7952551D6A} - 3.0.2009.03 und 3.0.2009.04"
        delCodes += "{90D0B42B-D6BA-4EC0-924E-913C708B922C} - 3.1.2009.32"
        delCodes += "{A3F86464-4E52-4A34-8E01-113EBE3CD0CC} - 3.1.2009.33"
        delCodes += "{9822C71B-7A9C-4D42-B40E-D0401B96A34E} - 3.1.2009.34"
        delCodes += "{6FDD1B6E-AB8A-4F03-B38E-BC734396ECBB} - 3.1.2009.35"
        delCodes += "{55A4F64F-F2A8-40FF-9DA0-125D07E79870} - 3.1.2009.36"
        delCodes += "{DC61B6D7-20AA-4E9A-ACCA-1AE03DB0B21C} - 3.1.2009.37"
        delCodes += "{B659AFA5-09AC-4CAC-B0AD-1C827C05A6A2} - 3.1.2009.38"
        delCodes += "{234B7ACC-41CF-47ED-A95B-6067749386A2} - 3.1.2009.39"
        delCodes += "{2AFB3887-19EB-4E88-B158-A0DAE1884C90} - 3.1.2009.40"
        delCodes += "{9907D480-FD5A-420F-899C-9E95C6263994} - 3.2.2009.41"
        delCodes += "{E775583F-E793-479B-A156-2C38877E93D0} - 3.2.2009.42"
        delCodes += "{877CDE83-A8A9-467B-9B11-DE05B5BF1D87} - 3.2.2009.43"
        delCodes += "{9B88B131-E1EF-40C1-A33A-544CB158E0CB} - 3.2.2009.44"
        delCodes += "{4F232621-7100-407B-83F2-EAE4EF7CE1A7} - 3.2.2009.45"
        delCodes += "{7CF49748-B7FD-465A-9254-6DD040201493} - 3.2.2009.46"
        delCodes += "{03F55379-BEB3-4969-9B17-4D8B5DD90212} - 3.2.2009.47"
        delCodes += "{6CB30E2B-D593-463B-BE58-35C93419458F} - 3.2.2009.48"
        delCodes += "{EAEA05F9-8281-4B02-9FD0-4AA34084C636} - 3.2.2009.49"
        delCodes += "{A4B637AD-AB58-416E-B942-035A42C5442F} - 3.2.2009.50"
        delCodes += "{4CCD308C-E2EF-4F2A-9500-81ECD1835090} - 3.2.2009.51"
        delCodes += "{40F21CE3-25B9-4762-9C32-AB34783FE6B7} - 3.2.2009.52"
        delCodes += "{644CA138-E57A-471F-A893-36EDA01C8A97} - 3.2.2009.53"
        delCodes += "{E937ADC4-56E3-4D36-9F3C-4ADD4D261C09} - 3.2.2009.54"
        delCodes += "{07F09D42-A93F-4425-923A-619109BB7627} - 3.2.2009.55"
        delCodes += "{2C0BC47A-CB77-4EA5-A48F-0CDF9D84A6AD} - 3.2.2009.56"
        delCodes += "{5E4CB2EB-5C9A-43AC-9CD9-433B303D011B} - 3.2.2010.01"
        delCodes += "{5C69534A-AEBD-42BD-AE3D-CE50B1F9E5A9} - 3.2.2010.02"
        delCodes += "{D0CBE24E-6075-47B1-BBB8-773DA22DC4BF} - 3.2.2010.03"
        delCodes += "{ACF078B1-9254-47C6-AB89-6FA99BDCC3AF} - 3.2.2010.04"
        delCodes += "{8EC70637-7A2E-400A-87E3-2F6945D8D3EA} - 4.0.2010.05"
        delCodes += "{0E0836B4-4933-4A76-95F5-17CB77545BFC} - 4.0.2010.06"
        delCodes += "{EA044C92-12FA-4217-9DDB-CA167E986866} - 4.0.2010.07"
        delCodes += "{65D6EA14-C9E9-4A90-99B9-C8B9FD731017} - 4.0.2010.08"
        delCodes += "{219A52DD-32F5-44DC-93F3-120CBD94F279} - 4.0.2010.09"

        For Each strProductCode In oApp_Products
            ' Reset on every pass so that a product which is not removed does not wait again on
            ' the previous uninstall process.
            processInstaller = Nothing

            If delCodes.IndexOf(strProductCode) >= 0 Then
                ' /x removes the product by its code, and /passive shows progress without asking
                ' the user anything.
                processInstaller = Process.Start("MsiExec", "/x " & strProductCode & " /passive")
            End If

            If processInstaller IsNot Nothing Then
                ' Busy-waits while pumping window messages, so uninstalls never overlap; if the
                ' process could not be started, the variable stays Nothing and the wait is
                ' skipped.
                Do Until processInstaller.HasExited()
                    Application.DoEvents()
                Loop
            End If
        Next
    End Sub

    ''' <summary>
    ''' Launches msiexec on the package chosen during the bitness check and returns without waiting
    ''' for it to finish.
    ''' </summary>
    Private Sub InstallCurrentVersion()
        On Error Resume Next

        ' Chr(34) wraps the full path in double quotes so a startup folder containing spaces is
        ' passed as one argument.
        Dim pInst As Object = Process.Start("MsiExec", "/i " & Chr(34) & myFileData.FullName & Chr(34))
    End Sub

End Module
