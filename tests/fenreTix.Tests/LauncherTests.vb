Imports System.IO
Imports Xunit

''' <summary>
''' Runs the launcher as a user would: fenreTix.exe under Mono in a folder of its own, with the Windows Installer
''' stand-in beside it (Products) and on PATH (MsiExec), Mono's registry in a temporary folder, and its message
''' boxes answered through xdotool on the Xvfb display.
''' </summary>
Public Class LauncherTests
    Implements IDisposable

    Private Const OldRelease1 As String = "{A1EF7277-548A-4786-A543-2F51D5C7138C}"
    Private Const OldRelease2 As String = "{219A52DD-32F5-44DC-93F3-120CBD94F279}"
    Private Const OtherProduct As String = "{0A0CADCF-78DA-33C4-A350-CD51849B9702}"
    Private Const PackageX86 As String = "{3C9D2F41-6B0E-4E5A-9D7C-1F2A8B4E6D01}"
    Private Const PackageX64 As String = "{7E4B1A62-9C3D-4F85-B2E6-0D5C7A9F3B02}"
    Private Const Caption As String = "valroTra - Outlook AddIn Suite - Setup"

    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "fenreTix-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly appDir As String = Path.Combine(root, "app")
    Private ReadOnly registryDir As String = Path.Combine(root, "registry")
    Private ReadOnly testDir As String = AppDomain.CurrentDomain.BaseDirectory

    Public Sub New()
        Directory.CreateDirectory(appDir)
        For Each name In {"fenreTix.exe", "MsiExec.exe"}
            File.Copy(Path.Combine(testDir, name), Path.Combine(appDir, name))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(root, True)
    End Sub

    <Fact>
    Public Sub RemovesEarlierReleasesAndInstallsThePackageForOutlooksBitness()
        SeedBitness("x64")
        SeedProducts(OldRelease1, OldRelease2, OtherProduct)
        AddPackages("fenreTix_x86.data", "fenreTix_x64.data")

        Dim output = RunLauncher(Nothing)

        Assert.Equal({OtherProduct, PackageX64}, InstalledProducts())
        ' Each removal ends before the next MsiExec starts, the install comes last.
        Assert.Matches("removing \{.*\n.*removing \{.*\n.*installing " & PackageX64.Replace("{", "\{"), output)
    End Sub

    <Fact>
    Public Sub WithoutBitnessTheX86PackageIsInstalled()
        AddPackages("fenreTix_x86.data", "fenreTix_x64.data")

        RunLauncher(Nothing)

        Assert.Equal({PackageX86}, InstalledProducts())
    End Sub

    <Fact>
    Public Sub MissingPackageShowsTheMessageAndInstallsNothing()
        SeedBitness("x64")
        SeedProducts(OldRelease1)
        AddPackages("fenreTix_x86.data")

        RunLauncher(Sub(launcher) AnswerMessageBox(launcher, "Return"))

        Assert.Equal({OldRelease1}, InstalledProducts())
    End Sub

    <Fact>
    Public Sub WhileOutlookRunsRetryScansAgainAndCancelEndsTheLauncher()
        SeedProducts(OldRelease1)
        AddPackages("fenreTix_x86.data")
        Dim outlookExe = Path.Combine(root, "outlook")
        File.Copy("/bin/sleep", outlookExe)
        Using outlook = Process.Start(outlookExe, "60")
            RunLauncher(Sub(launcher)
                            AnswerMessageBox(launcher, "Return")  ' Retry: Outlook still runs, so the box comes again
                            AnswerMessageBox(launcher, "Tab Return")  ' Cancel
                        End Sub)
            outlook.Kill()
        End Using

        Assert.Equal({OldRelease1}, InstalledProducts())
    End Sub

    Private Sub SeedBitness(bitness As String)
        WriteRegistryValues("software/microsoft/office/14.0/outlook", "Bitness", bitness)
    End Sub

    Private Sub SeedProducts(ParamArray codes As String())
        For Each code In codes
            WriteRegistryValues("software/microsoft/windows/currentversion/uninstall/" & code.ToLower(), "ProductCode", code)
        Next
    End Sub

    Private Sub WriteRegistryValues(key As String, name As String, value As String)
        Dim dir = Path.Combine(registryDir, "LocalMachine", key)
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "values.xml"), "<values><value name=""" & name & """ type=""string"">" & value & "</value></values>")
    End Sub

    Private Function InstalledProducts() As String()
        Dim uninstall = Path.Combine(registryDir, "LocalMachine/software/microsoft/windows/currentversion/uninstall")
        If Not Directory.Exists(uninstall) Then Return {}
        Return (From file In Directory.GetFiles(uninstall, "values.xml", SearchOption.AllDirectories)
                Select XElement.Load(file).Elements("value").First(Function(v) v.@name = "ProductCode").Value
                Order By Value).ToArray()
    End Function

    Private Sub AddPackages(ParamArray names As String())
        For Each name In names
            File.Copy(Path.Combine(testDir, name), Path.Combine(appDir, name))
        Next
    End Sub

    ''' <summary>Starts the launcher, lets the user act on it, and returns what it and its MsiExec runs printed.</summary>
    Private Function RunLauncher(user As Action(Of Process)) As String
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(appDir, "fenreTix.exe") & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = appDir}
        start.EnvironmentVariables("MONO_REGISTRY_PATH") = registryDir
        start.EnvironmentVariables("PATH") = testDir & ":" & Environment.GetEnvironmentVariable("PATH")
        Using launcher = Process.Start(start)
            Dim output = launcher.StandardOutput.ReadToEndAsync()
            user?.Invoke(launcher)
            Assert.True(launcher.WaitForExit(60000), "the launcher did not end")
            ' The install is started without waiting; the output ends when its MsiExec ends too.
            Assert.True(output.Wait(60000), "MsiExec did not end")
            Return output.Result
        End Using
    End Function

    ''' <summary>Waits for the launcher's message box and presses the keys on it.</summary>
    Private Shared Sub AnswerMessageBox(launcher As Process, keys As String)
        Dim window = Xdotool("search --sync --onlyvisible --name """ & Caption & """").Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault()
        Assert.True(window IsNot Nothing, "no message box came")
        ' On a busy machine a key can come before the box takes input: press again while it stays open.
        For attempt = 1 To 3
            Threading.Thread.Sleep(500 * attempt)
            Xdotool("key --window " & window & " --delay 200 " & keys)
            For wait = 1 To 10
                Threading.Thread.Sleep(500)
                If Not Xdotool("search --onlyvisible --name """ & Caption & """").Contains(window) Then Return
            Next
        Next
    End Sub

    Private Shared Function Xdotool(arguments As String) As String
        Using tool = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = tool.StandardOutput.ReadToEndAsync()
            If Not tool.WaitForExit(30000) Then tool.Kill()
            Return output.Result
        End Using
    End Function
End Class
