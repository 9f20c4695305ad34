Imports System.IO
Imports Microsoft.Win32
Imports ObroVik.MSO
Imports OutlookHost
Imports Outlook = Microsoft.Office.Interop.Outlook

' Mono's WinForms and libgdiplus crash when forms are built on two threads at once.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' valroTra started as a user starts it (README: OutlookHost.exe /register valroTra.dll /version ...):
''' registered as regasm /codebase does, loaded by its ProgId from the registry, connected to the host's
''' Outlook and started, and the host's explorer window shown. Each session is a
''' fresh install: no settings under HKCU\Software\GarbeVio\valroTra and an empty per-user data folder
''' (Mono's LocalApplicationData is $XDG_DATA_HOME, which points at a temporary folder of this test run).
''' Dispose shuts the host down and removes the registration, the settings and the data files.
''' </summary>
Public NotInheritable Class HostFixture
    Implements IDisposable

    Public Const ProgId As String = "valroTra.OutlookAddIn"
    Public Const SettingsKey As String = "Software\GarbeVio\valroTra"

    ''' <summary>The add-in in the test's output folder, with its Language folder and template files beside it.</summary>
    Public Shared ReadOnly AddinFile As String = GetType(OutlookAddIn).Assembly.Location

    ''' <summary>The per-user data folder (LocalApplicationData) while the tests run.</summary>
    Public Shared ReadOnly DataFolder As String = Path.Combine(Path.GetTempPath(), "valroTra.Tests-" & Process.GetCurrentProcess().Id.ToString())

    Shared Sub New()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", DataFolder)
    End Sub

    ''' <summary>
    ''' Registers the add-in on a fresh install, lets prepare set settings or files, then starts a host of
    ''' that Outlook version ("14.0.0.0" draws the ribbon, "12.0.0.0" the command bars).
    ''' </summary>
    Public Sub New(version As String, Optional prepare As Action = Nothing)
        ' The registration is not removed first: unregistering creates the add-in, whose language
        ' texts find their folder through the registration.
        RemoveUserData()
        Directory.CreateDirectory(DataFolder)
        AddinHost.Register(AddinFile)
        If prepare IsNot Nothing Then prepare()
        Start(version)
    End Sub

    Private Sub Start(version As String)
        Host = New AddinHost(New Outlook.Application With {.Version = version})
        Window = New ExplorerWindow(Host)
        Addin = DirectCast(Host.Connect(AddinHost.RegisteredAddins().Single(Function(p) String.Equals(p, ProgId, StringComparison.OrdinalIgnoreCase))), OutlookAddIn)
        Host.StartupComplete()
        Window.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Closes Outlook and starts it again on the same install: its settings and data files stay.</summary>
    Public Sub Restart()
        Host.Shutdown()
        Window.Dispose()
        Start(Host.Application.Version)
    End Sub

    Public Property Host As AddinHost
    Public Property Window As ExplorerWindow
    Public Property Addin As OutlookAddIn

    Public ReadOnly Property Explorer As Outlook.Explorer
        Get
            Return Host.Application.ActiveExplorer()
        End Get
    End Property

    ''' <summary>The pane docked in the explorer's view area, or Nothing while the folder's items show.</summary>
    Public Function Pane() As Form
        Return Explorer.ViewArea.Controls.OfType(Of Form)().FirstOrDefault()
    End Function

    ''' <summary>The host's button of a command bar button (found by its ControlTag), or Nothing while it is not shown.</summary>
    Public Function Button(control As OBDELIXCommandBarButton) As ToolStripItem
        Return Item(control.ControlTag)
    End Function

    ''' <summary>The host's button of a ribbon button or dialog launcher (found by its Id), or Nothing while it is not shown.</summary>
    Public Function Button(control As OBDELIXRibbonControlBase) As ToolStripItem
        Return Item(control.Id)
    End Function

    Private Function Item(name As String) As ToolStripItem
        Application.DoEvents()
        Return All(Window).OfType(Of ToolStrip)().SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)()).SingleOrDefault(Function(i) i.Name = name)
    End Function

    ''' <summary>Clicks the host's button of an add-in control as a user does; returns the dialogs it opened (see Run).</summary>
    Public Function Click(control As OBDELIXCommandBarButton) As List(Of Form)
        Return Run(Sub() Button(control).PerformClick())
    End Function

    Public Function Click(control As OBDELIXRibbonControlBase) As List(Of Form)
        Return Run(Sub() Button(control).PerformClick())
    End Function

    ''' <summary>
    ''' Runs action and returns the modal windows that opened meanwhile (a dialog, an error report, a
    ''' message box, a licence notice): each is closed as soon as it shows, so that the action returns.
    ''' With answers, the windows in turn get the next answer instead, run from the window's own message
    ''' loop (so an answer may open further windows, which get the answers after it); the answer closes it.
    ''' </summary>
    Public Shared Function Run(action As Action, ParamArray answers As Action(Of Form)()) As List(Of Form)
        Dim opened As New List(Of Form)
        Dim queue As New Queue(Of Action(Of Form))(answers)
        Dim failure As Exception = Nothing
        Watch(action, opened, Sub(f)
                                  If queue.Count = 0 Then
                                      f.Close()
                                  Else
                                      Dim reply As Action(Of Form) = queue.Dequeue()
                                      f.BeginInvoke(New Action(Sub()
                                                                   Try
                                                                       reply(f)
                                                                   Catch ex As Exception
                                                                       If failure Is Nothing Then failure = ex
                                                                       f.Close()
                                                                   End Try
                                                               End Sub))
                                  End If
                              End Sub)
        If failure IsNot Nothing Then Throw New Exception("An answer failed: " & failure.Message, failure)
        Return opened
    End Function

    ''' <summary>Runs action while a timer hands each modal window that shows and is not in seen to respond, once (it is added to seen).</summary>
    Public Shared Sub Watch(action As Action, seen As List(Of Form), respond As Action(Of Form))
        Using watch As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler watch.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                           If f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f) Then
                                               seen.Add(f)
                                               respond(f)
                                           End If
                                       Next
                                   End Sub
            watch.Start()
            action()
        End Using
    End Sub

    ''' <summary>A control and everything inside it.</summary>
    Public Shared Function All(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    ''' <summary>The text of a message box (Mono draws it and keeps it in msgbox_text); another window's texts.</summary>
    Public Shared Function MessageOf(window As Form) As String
        Dim text As Reflection.FieldInfo = window.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return If(text Is Nothing, TextOf(window), CStr(text.GetValue(window)))
    End Function

    ''' <summary>A click on a day shown by the date navigator, found by its hit test, as the mouse does it.</summary>
    Public Shared Sub ClickDay(navigator As DevExpress.XtraScheduler.DateNavigator, day As Date)
        For y As Integer = 0 To navigator.Height - 1 Step 2
            For x As Integer = 0 To navigator.Width - 1 Step 2
                Dim e As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
                Dim hit As DevExpress.XtraEditors.Calendar.CalendarHitInfo = navigator.GetHitInfo(e)
                If hit.HitObject IsNot Nothing AndAlso hit.HitDate = day Then
                    For Each handler In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                        Raise(navigator, handler, e)
                    Next
                    Return
                End If
            Next
        Next
        Throw New Xunit.Sdk.XunitException(day.ToShortDateString() & " is not shown")
    End Sub

    ''' <summary>Raises a control's event as the platform does, through its protected On... method.</summary>
    Public Shared Sub Raise(control As Control, method As String, e As EventArgs)
        control.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub

    ''' <summary>The control as it is drawn: each point with its colour.</summary>
    Public Shared Function PixelsOf(control As Control) As IEnumerable(Of KeyValuePair(Of Drawing.Point, Drawing.Color))
        Dim picture As New Drawing.Bitmap(control.Width, control.Height)
        control.DrawToBitmap(picture, New Drawing.Rectangle(Drawing.Point.Empty, control.Size))
        Return From x In Enumerable.Range(0, picture.Width) From y In Enumerable.Range(0, picture.Height)
               Select New KeyValuePair(Of Drawing.Point, Drawing.Color)(New Drawing.Point(x, y), Drawing.Color.FromArgb(picture.GetPixel(x, y).ToArgb()))
    End Function

    ''' <summary>A double click in the middle of what the absence calendar draws in the bar's colour, as the mouse does.</summary>
    Public Shared Sub DoubleClickBar(calendar As ucAbsenceCalendar, back As Drawing.Color)
        Dim points As Drawing.Point() = PixelsOf(calendar.ctrlTimelineView).Where(Function(c) c.Value.ToArgb() = back.ToArgb()).Select(Function(c) c.Key).ToArray()
        Raise(calendar.ctrlTimelineView, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, CInt(points.Average(Function(p) p.X)), CInt(points.Average(Function(p) p.Y)), 0))
    End Sub

    ''' <summary>The window's text and the texts inside it, for assertion messages.</summary>
    Public Shared Function TextOf(window As Control) As String
        Return window.GetType().Name & ": " & String.Join(" | ", {window}.Concat(All(window)).Select(Function(c) c.Text).Where(Function(t) t <> ""))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Shutdown()
        Window.Dispose()
        AddinHost.Unregister(AddinFile)
        RemoveUserData()
    End Sub

    Private Shared Sub RemoveUserData()
        Registry.CurrentUser.DeleteSubKeyTree(SettingsKey, False)
        If Directory.Exists(DataFolder) Then Directory.Delete(DataFolder, True)
    End Sub

End Class
