' Shared helper routines for an Outlook add-in. They find the add-in's installed files through its
' COM registration, fill Windows Forms lists from text files and person data, and turn workflow
' requests into encrypted temp files and back. They also create, change and delete calendar items
' and send mails through the Outlook object model and Redemption. Most routines take the Outlook
' application from the running add-in instance and send failures to HandleExeption, which shows a
' dialog with add-in, Windows, Outlook and exception details. GetWorkflowDataFromSelectetItem
' stores the selected mail's EntryID and StoreID on the add-in instance, and
' GetSelectedEMailProcessDate reads them back, so it depends on an earlier successful call of the
' former.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop

Imports Redemption

Imports Microsoft.Win32
Imports System.IO
Imports System.Xml.Serialization
Imports ObroVik.MSO
Imports System.Text.RegularExpressions
Imports WMI_WrapperClass

Module modHelperFunctions

#Region "Konstanten"
    ''' <summary>
    ''' Property tags passed to RDOAddressEntry.Fields in GetRecipientsFromAddressBook to read the
    ''' given name, surname and mobile number of each selected address entry.
    ''' </summary>
    Public Const PR_CELLULAR_TELEPHONE_NUMBER As Integer = &H3A1C001E
    Public Const PR_EMAIL_ADDRESS_OL As Integer = &H3003001E
    Public Const PR_EMAIL_ADDRESS_EX As Integer = &H39FE001E
    Public Const PR_GIVEN_NAME As Integer = &H3A06001E
    Public Const PR_SURNAME As Integer = &H3A11001E

#End Region

#Region "Public Variables"

    ''' <summary>
    ''' Nullable. While it holds no value, the licence gates in GetGarnovexAbsencePersonsByLicense
    ''' and GetGarnovexTimeCatcherPersonsByLicense run their checks once IsExpired is true. Once it
    ''' has any value, both skip the checks and return 999999. Only HasValue is read in this module,
    ''' never the date itself.
    ''' </summary>
    Public dtmFixedTrialPeriodExpireDate As Date? = Nothing
    ''' <summary>
    ''' Caption for the offline-mode message box and the first item of the error report in
    ''' HandleExeption, where the add-in file version follows it.
    ''' </summary>
    Public strMessagesBoxCaption As String = "valroTra - Outlook AddIn Suite"

#End Region

#Region "Funktionen vom AssemblyPfad"
    ''' <summary>
    ''' Maps the host Outlook's Version string to a release year by its prefix, e.g. 16.0.x gives
    ''' 2016. A prefix not in the table, such as 13.0 or a later major number, gives 9999, which
    ''' GetOutlookBitness treats like a release from 2010 on.
    ''' </summary>
    Friend Function GetOutlookVersion() As Integer

        Dim olApp As Outlook.Application = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
        If olApp.Version.StartsWith("9.0") Then
            Return 2000
        ElseIf olApp.Version.StartsWith("10.0") Then
            Return 2002
        ElseIf olApp.Version.StartsWith("11.0") Then
            Return 2003
        ElseIf olApp.Version.StartsWith("12.0") Then
            Return 2007
        ElseIf olApp.Version.StartsWith("14.0") Then
            Return 2010
        ElseIf olApp.Version.StartsWith("15.0") Then
            Return 2013
        ElseIf olApp.Version.StartsWith("16.0") Then
            Return 2016
        Else
            Return 9999
        End If

    End Function

    ''' <summary>
    ''' Same prefix table as GetOutlookVersion, but returns the major.minor text itself, e.g. 15.0.x
    ''' gives 15.0. GetOutlookBitness inserts this text into the Office registry path. An unlisted
    ''' version gives 9999, and that text goes into the path in the same way.
    ''' </summary>
    Friend Function GetOutlookVersionMajorAndMinor() As String

        Dim olApp As Outlook.Application = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
        If olApp.Version.StartsWith("9.0") Then
            Return "9.0"
        ElseIf olApp.Version.StartsWith("10.0") Then
            Return "10.0"
        ElseIf olApp.Version.StartsWith("11.0") Then
            Return "11.0"
        ElseIf olApp.Version.StartsWith("12.0") Then
            Return "12.0"
        ElseIf olApp.Version.StartsWith("14.0") Then
            Return "14.0"
        ElseIf olApp.Version.StartsWith("15.0") Then
            Return "15.0"
        ElseIf olApp.Version.StartsWith("16.0") Then
            Return "16.0"
        Else
            Return "9999"
        End If

    End Function

    ''' <summary>
    ''' Reports 32-Bit or 64-Bit for the error report. Releases up to 2007 count as 32-bit without a
    ''' lookup. From 2010 on, the Bitness value under HKLM
    ''' Software\Microsoft\Office\&lt;major.minor&gt;\Outlook decides, and only x64 (trimmed, any
    ''' letter case) counts as 64-bit. A missing key or value falls back to 32-Bit, and any
    ''' exception gives &lt;n.a.&gt;.
    ''' </summary>
    Friend Function GetOutlookBitness() As String

        Dim retValue As String
        Dim key As RegistryKey
        Dim olVersionNo As Integer

        Try

            olVersionNo = GetOutlookVersion()

            If olVersionNo <= 2007 Then

                retValue = "32-Bit"

            ElseIf olVersionNo >= 2010 Then

                'detect 32 bit or 64 bit office
                key = Registry.LocalMachine.OpenSubKey(String.Format("Software\Microsoft\Office\{0}\Outlook", GetOutlookVersionMajorAndMinor))

                ' GetValue is called twice: the first call guards the ToString in the second
                ' against a missing Bitness value. AndAlso stops at the first failing test, so a
                ' Nothing key is never dereferenced.
                If Not key Is Nothing AndAlso
                        key.GetValue("Bitness") IsNot Nothing AndAlso
                        key.GetValue("Bitness").ToString.Trim.ToLower = "x64" Then

                    retValue = "64-Bit"

                Else

                    retValue = "32-Bit"

                End If

            Else

                retValue = "<n.a.>"

            End If

        Catch ex As Exception

            retValue = "<n.a.>"

        End Try

        Return retValue

    End Function

    ''' <summary>
    ''' Returns the folder of the registered add-in file, keeping its trailing backslash, e.g.
    ''' C:\Prog\valroTra\x.dll gives C:\Prog\valroTra\. For a path with no backslash, LastIndexOf
    ''' returns -1 and Substring(0, 0) yields an empty string. GetLanguagePath, GetExpiryDate,
    ''' CopyTemplateFile and the SQL script readers all build on this value.
    ''' </summary>
    Friend Function GetAssemblyPath() As String

        Dim strAssemblyPath As String
        Dim intLastPos As Integer

        strAssemblyPath = GetAssemblyFile()

        intLastPos = strAssemblyPath.LastIndexOf("\")
        strAssemblyPath = strAssemblyPath.Substring(0, intLastPos + 1)

        Return strAssemblyPath

    End Function

    ''' <summary>
    ''' Reads the CodeBase value that COM registration stores under InprocServer32 for a fixed
    ''' CLSID, and turns that file URL into a Windows path. The key has to exist, because OpenSubKey
    ''' returns Nothing otherwise and the calls on rk then throw.
    ''' </summary>
    Friend Function GetAssemblyFile() As String

        Dim strAssemblyFile As String
        Dim rk As RegistryKey

        rk = Registry.ClassesRoot.OpenSubKey("CLSID\\{54A79D25-79CD-4338-894A-F38E5DF02D82}\\InprocServer32")
        Try
            strAssemblyFile = rk.GetValue("CodeBase").ToString
        Finally
            rk.Close()
        End Try

        strAssemblyFile = strAssemblyFile.Replace("file:///", "")
        strAssemblyFile = strAssemblyFile.Replace("/", "\")

        Return strAssemblyFile

    End Function

    ''' <summary>
    ''' File version string from the add-in file's version resource, used in the error report
    ''' header. The _Major and _Minor variants below read single numeric parts of the same resource.
    ''' </summary>
    Friend Function GetAssemblyVersion() As String

        Dim verInfo As FileVersionInfo

        verInfo = FileVersionInfo.GetVersionInfo(GetAssemblyFile())
        Return verInfo.FileVersion

    End Function

    Friend Function GetAssemblyVersion_Major() As Integer

        Dim verInfo As FileVersionInfo

        verInfo = FileVersionInfo.GetVersionInfo(GetAssemblyFile())
        Return verInfo.FileMajorPart

    End Function

    Friend Function GetAssemblyVersion_Minor() As Integer

        Dim verInfo As FileVersionInfo

        verInfo = FileVersionInfo.GetVersionInfo(GetAssemblyFile())
        Return verInfo.FileMinorPart

    End Function

    ''' <summary>
    ''' Trial expiry is the creation time of the add-in's install folder plus 120 days, with the
    ''' time of day dropped. For example, a folder created at 15:30 on day D gives midnight of day
    ''' D+120.
    ''' </summary>
    Friend Function GetExpiryDate() As Date

        Dim dirInfo As DirectoryInfo
        Dim dtmDate As Date

        dirInfo = New DirectoryInfo(GetAssemblyPath())
        dtmDate = dirInfo.CreationTime

        dtmDate = dtmDate.AddDays(120)
        dirInfo = Nothing

        ' Rebuilding the date from Year, Month and Day removes the time part, so IsExpired can
        ' compare it with DateTime.Today, which is also midnight.
        Return New Date(dtmDate.Year, dtmDate.Month, dtmDate.Day)

    End Function

    ''' <summary>
    ''' True only once Today is strictly after the expiry date. On day D+120 itself the trial still
    ''' counts as running, and it is over from day D+121.
    ''' </summary>
    Friend Function IsExpired() As Boolean

        If DateTime.Today > GetExpiryDate() Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Language resource folder, made of the add-in folder plus Language\. GetAssemblyPath already
    ''' ends with a backslash, so no separator is inserted here.
    ''' </summary>
    Friend Function GetLanguagePath() As String

        Dim strPath As String

        strPath = GetAssemblyPath()
        strPath &= "Language\"

        Return strPath

    End Function
#End Region

#Region "Sonstige"

    ''' <summary>
    ''' Loads the file named by LicenseFile into a new ucLizenz instance only to read its Lizenzkey.
    ''' The instance is dropped afterwards.
    ''' </summary>
    Friend Function GetLicenseKey() As String
        Dim ucLiz As ucLizenz

        ucLiz = New ucLizenz
        ucLiz.LoadLicense(LicenseFile)

        GetLicenseKey = ucLiz.Lizenzkey
        ucLiz = Nothing
    End Function

    ''' <summary>
    ''' Fills the combo box with the base names of all *.xml files in the language folder, e.g.
    ''' English.xml becomes English. Replace removes every occurrence of .xml in the name, not only
    ''' the extension. If the folder does not exist, the box stays empty, because Items.Clear has
    ''' already run.
    ''' </summary>
    Friend Sub FillLanguageList(ByRef ctrl As ComboBox)
        Dim dirinfo As DirectoryInfo
        Dim fileinfo As FileInfo

        dirinfo = New DirectoryInfo(GetLanguagePath)

        ctrl.Items.Clear()

        If dirinfo.Exists Then
            For Each fileinfo In dirinfo.GetFiles("*.xml")
                ctrl.Items.Add(fileinfo.Name.ToString.Replace(".xml", ""))
            Next
        Else
            'Mit Sicherheit gelangen wir hier nie hin ;-)
            'Ok ok...es kann natürlich vorkommen, das der Language-Ordner und 
            'auch die Language-Files hidden sind...! Dazu gibt es jedoch folgende
            'zwei Microsoft-Links:
            'WOW6432Node - https://msdn.microsoft.com/de-de/library/aa384235(v=vs.85).aspx
            'Folder        https://msdn.microsoft.com/de-de/library/windows/desktop/bb776887(v=vs.85).aspx
        End If

    End Sub

    ''' <summary>
    ''' Reads KindsOfApplicationFile line by line. Each line has the form key|text, e.g. A1|Holiday,
    ''' and becomes a KeyValuePair whose Value is displayed and whose Key is the selected value.
    ''' Parts after a second pipe are ignored. A line without a pipe throws
    ''' IndexOutOfRangeException, which goes to HandleExeption and leaves the entries read so far in
    ''' the box, without DisplayMember and ValueMember set.
    ''' </summary>
    Friend Sub FillKindsOfApplicationList(ByRef ctrl As ComboBox)
        Dim filename As String
        Dim content As String
        Dim contentparts() As String
        Dim myStream As StreamReader

        Try

            'Anpassung der Datei mit Antragsarten
            filename = KindsOfApplicationFile

            ' Exit Try jumps straight to Finally, so when no file is configured the box keeps
            ' whatever items it already had.
            If filename Is Nothing Then Exit Try
            ctrl.Items.Clear()

            ' The reader is closed after a normal end of the loop and again in Finally. Closing an
            ' already closed StreamReader has no further effect, and the Finally call covers the
            ' exception path.
            myStream = New StreamReader(filename)
            While myStream.EndOfStream = False
                content = myStream.ReadLine
                contentparts = content.Split(Convert.ToChar("|"))
                ctrl.Items.Add(New KeyValuePair(Of String, String)(contentparts(0).ToString, contentparts(1).ToString))
            End While
            myStream.Close()
            ctrl.DisplayMember = "Value"
            ctrl.ValueMember = "Key"

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            If Not myStream Is Nothing Then myStream.Close()
            myStream = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Same key|text line format and the same failure behaviour as FillKindsOfApplicationList, but
    ''' read from KindsOfAbsenceFile. GetKindsOfAbsence parses the same pipe-separated layout into a
    ''' DataTable instead.
    ''' </summary>
    Friend Sub FillKindsOfAbsenceList(ByRef ctrl As ComboBox)
        Dim filename As String
        Dim content As String
        Dim contentparts() As String
        Dim myStream As StreamReader

        Try

            'Anpassung der Datei mit Abwesenheitsarten
            filename = KindsOfAbsenceFile

            ' As in FillKindsOfApplicationList, a missing file name leaves the box uncleared.
            If filename Is Nothing Then Exit Try
            ctrl.Items.Clear()

            myStream = New StreamReader(filename)
            While myStream.EndOfStream = False
                content = myStream.ReadLine
                contentparts = content.Split(Convert.ToChar("|"))
                ctrl.Items.Add(New KeyValuePair(Of String, String)(contentparts(0).ToString, contentparts(1).ToString))
            End While
            myStream.Close()
            ctrl.DisplayMember = "Value"
            ctrl.ValueMember = "Key"

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            If Not myStream Is Nothing Then myStream.Close()
            myStream = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Binds the combo box to a new DataTable built from clsPersonal, with one row per index from 0
    ''' to GetItemCount()-1. The displayed column is the combined name-and-number text, and the
    ''' value column is the integer PersID, so SelectedValue yields an Integer. The column name
    ''' PersNameAndNumer has to match the DisplayMember string exactly.
    ''' </summary>
    Friend Sub FillPersonalList(ByRef ctrl As ComboBox)
        Dim objPers As New clsPersonal
        Dim dt As DataTable
        Dim row As DataRow
        Dim i As Integer

        Try

            dt = New DataTable("Persons")

            dt.Columns.Add("PersID", GetType(Integer))
            dt.Columns.Add("PersName", GetType(String))
            dt.Columns.Add("PersNumber", GetType(String))
            dt.Columns.Add("PersNameAndNumer", GetType(String))

            ' Removes items that were added directly. After DataSource is set, the list shows the
            ' table's rows.
            ctrl.Items.Clear()

            'Hier die Personendaten aufbereiten
            For i = 0 To objPers.GetItemCount() - 1
                row = dt.Rows.Add()
                ' Columns are addressed by position 0 to 3, which matches the order of the
                ' Columns.Add calls above.
                row(0) = objPers.GetPersID(i)
                row(1) = objPers.GetPersName(i)
                row(2) = objPers.GetPersNumber(i)
                row(3) = objPers.GetPersNameAndNumber(i)
            Next

            ctrl.DataSource = dt
            ctrl.DisplayMember = "PersNameAndNumer"
            ctrl.ValueMember = "PersID"

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            objPers = Nothing
            dt = Nothing
            row = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Lists each distinct section once, in order of first appearance. ctrl is typed Object so that
    ''' either a ComboBox or a CheckedListBox can be filled; for any other control type the loop
    ''' still runs but adds nothing. Sections already seen are kept in a pipe-wrapped string: after
    ''' Sales and IT it holds |Sales||IT|, so a later IT is found through |IT| and skipped.
    ''' </summary>
    Friend Sub FillPersonalSectionList(ByRef ctrl As Object)
        Dim objPers As New clsPersonal
        Dim strSections As String = String.Empty
        Dim strSection As String = String.Empty
        Dim i As Integer

        Try

            If TypeOf (ctrl) Is ComboBox Then
                CType(ctrl, ComboBox).Items.Clear()
            ElseIf TypeOf (ctrl) Is CheckedListBox Then
                CType(ctrl, CheckedListBox).Items.Clear()
            End If

            'Hier die Personendaten aufbereiten
            For i = 0 To objPers.GetItemCount() - 1
                strSection = objPers.GetPersSection(i)

                ' Searching with the surrounding pipes stops a short name from matching inside a
                ' longer one. For example, IT does not count as seen just because |ITS| is
                ' present.
                If strSections.IndexOf("|" & strSection & "|") = -1 Then

                    If TypeOf (ctrl) Is ComboBox Then
                        CType(ctrl, ComboBox).Items.Add(strSection)
                    ElseIf TypeOf (ctrl) Is CheckedListBox Then
                        CType(ctrl, CheckedListBox).Items.Add(strSection)
                    End If

                    strSections &= "|" & strSection & "|"

                End If
            Next

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            objPers = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Works like FillPersonalSectionList, but a person's team field may hold several names
    ''' separated by semicolons, e.g. Team A;Team B, and each name becomes its own entry. The
    ''' seen-list only covers this call, so with clearbeforefill False a name already in the control
    ''' can be added again. An empty team field adds one empty-string entry.
    ''' </summary>
    Friend Sub FillPersonalTeamNameList(ByRef ctrl As Object, clearbeforefill As Boolean)

        Dim objPers As New clsPersonal
        Dim strTeamNames As String = String.Empty
        Dim arrTeamNames() As String = Nothing
        Dim strTeamName As String = String.Empty
        Dim i As Integer

        Try

            'ComboBox clearen
            If clearbeforefill Then
                If TypeOf (ctrl) Is ComboBox Then
                    CType(ctrl, ComboBox).Items.Clear()
                ElseIf TypeOf (ctrl) Is CheckedListBox Then
                    CType(ctrl, CheckedListBox).Items.Clear()
                End If
            End If

            'Hier die Personendaten aufbereiten
            strTeamNames = String.Empty
            For i = 0 To objPers.GetItemCount() - 1
                arrTeamNames = objPers.GetPersTeamName(i).Split(Convert.ToChar(";"))
                For Each strTeamName In arrTeamNames

                    If strTeamNames.IndexOf("|" & strTeamName & "|") = -1 Then

                        If TypeOf (ctrl) Is ComboBox Then
                            CType(ctrl, ComboBox).Items.Add(strTeamName)
                        ElseIf TypeOf (ctrl) Is CheckedListBox Then
                            CType(ctrl, CheckedListBox).Items.Add(strTeamName)
                        End If

                        strTeamNames &= "|" & strTeamName & "|"

                    End If
                Next

            Next

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            objPers = Nothing
        End Try


    End Sub

    ''' <summary>
    ''' True when SectionName occurs anywhere inside any person's section text, because IndexOf does
    ''' a substring search; e.g. Sales is found in Sales North. The comparison is case-sensitive and
    ''' culture-sensitive. An empty SectionName returns True as soon as one person exists, since
    ''' IndexOf of an empty string returns 0.
    ''' </summary>
    Friend Function ExistsPersonalSection(ByVal SectionName As String) As Boolean
        Dim objPers As New clsPersonal
        Dim strSection As String = Nothing
        Dim i As Integer

        ExistsPersonalSection = False

        Try

            For i = 0 To objPers.GetItemCount() - 1
                strSection = objPers.GetPersSection(i)
                If strSection.IndexOf(SectionName) >= 0 Then
                    ExistsPersonalSection = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            HandleExeption(ex)
            ExistsPersonalSection = False
        End Try

    End Function

    ''' <summary>
    ''' Uses the same substring search as ExistsPersonalSection, but over the raw semicolon-joined
    ''' team field. A name can therefore match inside another team name, e.g. A is found in Team
    ''' A;Team B.
    ''' </summary>
    Friend Function ExistsPersonalTeamName(ByVal TeamName As String) As Boolean
        Dim objPers As New clsPersonal
        Dim strTeamName As String = Nothing
        Dim i As Integer

        ExistsPersonalTeamName = False

        Try

            For i = 0 To objPers.GetItemCount() - 1
                strTeamName = objPers.GetPersTeamName(i)
                If strTeamName.IndexOf(TeamName) >= 0 Then
                    ExistsPersonalTeamName = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            HandleExeption(ex)
            ExistsPersonalTeamName = False
        End Try

    End Function

    ''' <summary>
    ''' Splits the ShowPersonalBySection setting on pipes into a list. A setting of Nothing gives an
    ''' empty list, while an empty string gives one empty entry. The Finally assignment returns the
    ''' list with whatever was added, even after an exception.
    ''' </summary>
    Friend Function GetSelectedPersonalSections() As List(Of String)
        Dim liste As New List(Of String)
        Dim arrSections As String()
        Dim i As Integer

        Try

            If Not ShowPersonalBySection Is Nothing Then
                arrSections = ShowPersonalBySection.Split(Convert.ToChar("|"))

                For i = 0 To arrSections.Length - 1
                    liste.Add(arrSections(i))
                Next
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            GetSelectedPersonalSections = liste
        End Try

    End Function

    ''' <summary>
    ''' Opens the Redemption address book dialog in its own RDOSession and turns the selection into
    ''' RecipientListItem entries. The number of recipient buttons is 1 plus one each for a CC and a
    ''' BCC label, e.g. a CC label alone gives 2. OneAddress is passed as the dialog's
    ''' single-address flag. A plain entry is copied directly, and a distribution list is expanded
    ''' one level into its members, each copied the same way.
    ''' </summary>
    Friend Function GetRecipientsFromAddressBook(DialogCaptionText As String, TO_LabelText As String, Optional CC_LabelText As String = Nothing, Optional BCC_LabelText As String = Nothing, Optional OneAddress As Boolean = False) As List(Of clsObjects.RecipientListItem)

        Dim abSel As RDORecipients
        Dim abSelName As RDORecipient
        Dim abSelAdress As RDOAddressEntry
        Dim rdoSession As RDOSession = Redemption.RedemptionLoader.new_RDOSession()
        Dim retValue As New List(Of clsObjects.RecipientListItem)
        Dim abSelAdressTemp As clsObjects.RecipientListItem
        Dim NumberOfButtons As Integer = 1

        ' IIf returns Object, which is why CInt is needed. Both of its arguments are evaluated,
        ' but here they are constants.
        NumberOfButtons += CInt(IIf(CC_LabelText Is Nothing, 0, 1))
        NumberOfButtons += CInt(IIf(BCC_LabelText Is Nothing, 0, 1))

        Try

            ' Logon without arguments attaches the new session before the dialog opens. Logoff in
            ' Finally ends the session on every path, including a cancelled dialog.
            rdoSession.Logon()
            abSel = rdoSession.AddressBook.ShowAddressBook(, DialogCaptionText, CType(OneAddress, Boolean), , NumberOfButtons, TO_LabelText, CC_LabelText, BCC_LabelText)

            'action, if dialog was not canceled 
            For Each abSelName In abSel

                'only one entry selected
                If abSelName.AddressEntry.Members Is Nothing Then

                    'Generate item for list that a python can eat
                    abSelAdressTemp = New clsObjects.RecipientListItem

                    ' Members is Nothing for a plain address entry, which selects this branch.
                    ' EntryID and SMTPAddress are copied first, then the name and phone fields
                    ' start as empty strings.
                    abSelAdress = abSelName.AddressEntry
                    abSelAdressTemp.AddressEntryID = abSelAdress.EntryID
                    abSelAdressTemp.EMail = abSelAdress.SMTPAddress

                    abSelAdressTemp.Vorname = String.Empty
                    abSelAdressTemp.Nachname = String.Empty
                    abSelAdressTemp.MobilTelefonNummer = String.Empty

                    ' The three Fields reads share one Try. If a read throws, the fields before it
                    ' keep their values, the rest stay empty, and the entry is still added to the
                    ' result.
                    Try
                        abSelAdressTemp.Vorname = abSelAdress.Fields(PR_GIVEN_NAME).ToString
                        abSelAdressTemp.Nachname = abSelAdress.Fields(PR_SURNAME).ToString
                        abSelAdressTemp.MobilTelefonNummer = abSelAdress.Fields(PR_CELLULAR_TELEPHONE_NUMBER).ToString
                    Catch ex2 As Exception
                        'Nothing to do
                    End Try

                    retValue.Add(abSelAdressTemp)

                Else
                    'Contactgroup selected, managing all members of the group
                    For Each abSelAdress In abSelName.AddressEntry.Members

                        'call the same code again, allthough a recursion were nice
                        'Generate item for list that a python can eat
                        abSelAdressTemp = New clsObjects.RecipientListItem

                        ' Each member is copied field by field like a single entry. A member that
                        ' is itself a list is not expanded any further.
                        abSelAdressTemp.AddressEntryID = abSelAdress.EntryID
                        abSelAdressTemp.EMail = abSelAdress.SMTPAddress

                        abSelAdressTemp.Vorname = String.Empty
                        abSelAdressTemp.Nachname = String.Empty
                        abSelAdressTemp.MobilTelefonNummer = String.Empty

                        Try
                            abSelAdressTemp.Vorname = abSelAdress.Fields(PR_GIVEN_NAME).ToString
                            abSelAdressTemp.Nachname = abSelAdress.Fields(PR_SURNAME).ToString
                            abSelAdressTemp.MobilTelefonNummer = abSelAdress.Fields(PR_CELLULAR_TELEPHONE_NUMBER).ToString
                        Catch ex2 As Exception
                            'Nothing to do
                        End Try

                        retValue.Add(abSelAdressTemp)

                    Next

                End If

            Next


        Catch ex As System.Runtime.InteropServices.COMException
            'Wird eine Exeption durch "Cancel" beim AddressDialog geworfen, soll KEINE Meldung ausgegeben werden!
        Catch ex As Exception
            ' The COMException handler above swallows every COMException, not only a cancel, and
            ' the entries gathered so far are returned. Only other exception types reach the error
            ' dialog.
            HandleExeption(ex)
        Finally
            ' Logoff runs after a cancel as well. The method then returns the list, which is empty
            ' when nothing was selected.
            rdoSession.Logoff()
            rdoSession = Nothing
            abSel = Nothing
            abSelName = Nothing
            abSelAdress = Nothing
        End Try

        Return retValue

    End Function

#End Region

#Region "Browse to valroTra Module"

    ''' <summary>
    ''' Moves the active explorer to the add-in's target folder so that the folder's web view
    ''' reloads for the SMS container form. Outside Outlook 2000 the target is the inbox's parent
    ''' folder. The form first gets the folder's full path; the explorer then moves away and back if
    ''' it already shows the target. Afterwards the path is cleared and the folder's original
    ''' WebViewURL and WebViewOn are written back. Each step is followed by DoEvents, a 50 ms sleep
    ''' and DoEvents again, so Outlook processes the change before the next one.
    ''' </summary>
    Friend Sub ShowWebView4psoSMS()
        Dim olApp As Outlook.Application
        Dim olWorkingAddIn As OutlookAddIn

        Dim olCurrentFolder As Outlook.MAPIFolder
        Dim olDefaultFolder As Outlook.MAPIFolder
        Dim olGarnovexFolder As Outlook.MAPIFolder

        'not create errors at UNCLOSED (not unloeaded) add-ins
        Try

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            olWorkingAddIn = CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn)

            ' Stored before any switch, so the code can tell later whether the explorer already
            ' shows the target folder.
            olCurrentFolder = olApp.ActiveExplorer.CurrentFolder

            'Das olGARNOVEX-Verzeichnis wird in der gleichen Hierachieebene
            'wie Posteingang abgelegt. Unter Outlook2000 wird dafür der
            'Ordner "Entwürfe" verwendet, da bei dieser Version
            'noch keine Unterordner über die Outlook-Oberfläche erstellt
            'werden konnten!
            olDefaultFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)
            If GetOutlookVersion() = 2000 Then
                olGarnovexFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderDrafts)
            Else
                ' The inbox's Parent, cast to MAPIFolder, is the folder one level above the inbox,
                ' i.e. the root folder of its store.
                olGarnovexFolder = CType(olDefaultFolder.Parent, Outlook.MAPIFolder)
            End If

            'Jetzt kann die WebView aktiviert und die URL zugewiesen werden.
            Dim olFlderPath As String = GetFolderFullPath(olGarnovexFolder)
            ' Read before the switch so that the same URL can be written back at the end.
            Dim olFlderWebView As String = olGarnovexFolder.WebViewURL

            If Not olFlderPath Is Nothing Then
                ' The container form holds the full path from GetFolderFullPath, e.g. \\Mailbox,
                ' while the switch takes place, and it is reset to String.Empty once the switch is
                ' done.
                olWorkingAddIn.frmContainer_frmSMS.FolderName = olFlderPath
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                'if current folder is target folder, actual WebView will not be loading, so we "toggle" it!
                If olCurrentFolder.EntryID = olGarnovexFolder.EntryID Then
                    olApp.ActiveExplorer.CurrentFolder = olDefaultFolder
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                    Application.DoEvents()
                End If

                olApp.ActiveExplorer.CurrentFolder = olGarnovexFolder
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                olWorkingAddIn.frmContainer_frmSMS.FolderName = String.Empty
                ' Writing the URL and WebViewOn back after the switch leaves the folder with the
                ' settings that were read before it.
                olGarnovexFolder.WebViewURL = olFlderWebView
                olGarnovexFolder.WebViewOn = True

            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            olApp = Nothing
            olWorkingAddIn = Nothing
            olCurrentFolder = Nothing
            olGarnovexFolder = Nothing
            olDefaultFolder = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as ShowWebView4psoSMS, driving frmContainer_frmWorkflowAntrag.
    ''' </summary>
    Friend Sub ShowWebView4psoWorkflowAntrag()
        Dim olApp As Outlook.Application
        Dim olWorkingAddIn As OutlookAddIn

        Dim olCurrentFolder As Outlook.MAPIFolder
        Dim olDefaultFolder As Outlook.MAPIFolder
        Dim olGarnovexFolder As Outlook.MAPIFolder

        'not create errors at UNCLOSED (not unloeaded) add-ins
        Try

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            olWorkingAddIn = CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn)

            olCurrentFolder = olApp.ActiveExplorer.CurrentFolder

            'Das olGARNOVEX-Verzeichnis wird in der gleichen Hierachieebene
            'wie Posteingang abgelegt. Unter Outlook2000 wird dafür der
            'Ordner "Entwürfe" verwendet, da bei dieser Version
            'noch keine Unterordner über die Outlook-Oberfläche erstellt
            'werden konnten!
            olDefaultFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)
            If GetOutlookVersion() = 2000 Then
                olGarnovexFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderDrafts)
            Else
                olGarnovexFolder = CType(olDefaultFolder.Parent, Outlook.MAPIFolder)
            End If

            'Jetzt kann die WebView aktiviert und die URL zugewiesen werden.
            Dim olFlderPath As String = GetFolderFullPath(olGarnovexFolder)
            Dim olFlderWebView As String = olGarnovexFolder.WebViewURL

            If Not olFlderPath Is Nothing Then
                olWorkingAddIn.frmContainer_frmWorkflowAntrag.FolderName = olFlderPath
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                'if current folder is target folder, actual WebView will not be loading, so we "toggle" it!
                If olCurrentFolder.EntryID = olGarnovexFolder.EntryID Then
                    olApp.ActiveExplorer.CurrentFolder = olDefaultFolder
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                    Application.DoEvents()
                End If

                olApp.ActiveExplorer.CurrentFolder = olGarnovexFolder
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                olWorkingAddIn.frmContainer_frmWorkflowAntrag.FolderName = String.Empty
                olGarnovexFolder.WebViewURL = olFlderWebView
                olGarnovexFolder.WebViewOn = True

            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            olApp = Nothing
            olWorkingAddIn = Nothing
            olCurrentFolder = Nothing
            olGarnovexFolder = Nothing
            olDefaultFolder = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as ShowWebView4psoSMS, driving frmContainer_garnovexWorkflowEntscheidung.
    ''' </summary>
    Friend Sub ShowWebView4psoWorkflowEntscheidung()
        Dim olApp As Outlook.Application
        Dim olWorkingAddIn As OutlookAddIn

        Dim olCurrentFolder As Outlook.MAPIFolder
        Dim olDefaultFolder As Outlook.MAPIFolder
        Dim olGarnovexFolder As Outlook.MAPIFolder

        'not create errors at UNCLOSED (not unloeaded) add-ins
        Try

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            olWorkingAddIn = CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn)

            olCurrentFolder = olApp.ActiveExplorer.CurrentFolder

            'Das olGARNOVEX-Verzeichnis wird in der gleichen Hierachieebene
            'wie Posteingang abgelegt. Unter Outlook2000 wird dafür der
            'Ordner "Entwürfe" verwendet, da bei dieser Version
            'noch keine Unterordner über die Outlook-Oberfläche erstellt
            'werden konnten!
            olDefaultFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)
            If GetOutlookVersion() = 2000 Then
                olGarnovexFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderDrafts)
            Else
                olGarnovexFolder = CType(olDefaultFolder.Parent, Outlook.MAPIFolder)
            End If

            'Jetzt kann die WebView aktiviert und die URL zugewiesen werden.
            Dim olFlderPath As String = GetFolderFullPath(olGarnovexFolder)
            Dim olFlderWebView As String = olGarnovexFolder.WebViewURL

            If Not olFlderPath Is Nothing Then
                olWorkingAddIn.frmContainer_garnovexWorkflowEntscheidung.FolderName = olFlderPath
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                'if current folder is target folder, actual WebView will not be loading, so we "toggle" it!
                If olCurrentFolder.EntryID = olGarnovexFolder.EntryID Then
                    olApp.ActiveExplorer.CurrentFolder = olDefaultFolder
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                    Application.DoEvents()
                End If

                olApp.ActiveExplorer.CurrentFolder = olGarnovexFolder
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                olWorkingAddIn.frmContainer_garnovexWorkflowEntscheidung.FolderName = String.Empty
                olGarnovexFolder.WebViewURL = olFlderWebView
                olGarnovexFolder.WebViewOn = True

            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            olApp = Nothing
            olWorkingAddIn = Nothing
            olCurrentFolder = Nothing
            olGarnovexFolder = Nothing
            olDefaultFolder = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as ShowWebView4psoSMS, driving frmContainer_garnovexWorkflowErgebnis.
    ''' </summary>
    Friend Sub ShowWebView4psoWorkflowErgebnis()
        Dim olApp As Outlook.Application
        Dim olWorkingAddIn As OutlookAddIn

        Dim olCurrentFolder As Outlook.MAPIFolder
        Dim olDefaultFolder As Outlook.MAPIFolder
        Dim olGarnovexFolder As Outlook.MAPIFolder

        'not create errors at UNCLOSED (not unloeaded) add-ins
        Try

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            olWorkingAddIn = CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn)

            olCurrentFolder = olApp.ActiveExplorer.CurrentFolder

            'Das olGARNOVEX-Verzeichnis wird in der gleichen Hierachieebene
            'wie Posteingang abgelegt. Unter Outlook2000 wird dafür der
            'Ordner "Entwürfe" verwendet, da bei dieser Version
            'noch keine Unterordner über die Outlook-Oberfläche erstellt
            'werden konnten!
            olDefaultFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)
            If GetOutlookVersion() = 2000 Then
                olGarnovexFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderDrafts)
            Else
                olGarnovexFolder = CType(olDefaultFolder.Parent, Outlook.MAPIFolder)
            End If

            'Jetzt kann die WebView aktiviert und die URL zugewiesen werden.
            Dim olFlderPath As String = GetFolderFullPath(olGarnovexFolder)
            Dim olFlderWebView As String = olGarnovexFolder.WebViewURL

            If Not olFlderPath Is Nothing Then
                olWorkingAddIn.frmContainer_garnovexWorkflowErgebnis.FolderName = olFlderPath
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                'if current folder is target folder, actual WebView will not be loading, so we "toggle" it!
                If olCurrentFolder.EntryID = olGarnovexFolder.EntryID Then
                    olApp.ActiveExplorer.CurrentFolder = olDefaultFolder
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                    Application.DoEvents()
                End If

                olApp.ActiveExplorer.CurrentFolder = olGarnovexFolder
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                olWorkingAddIn.frmContainer_garnovexWorkflowErgebnis.FolderName = String.Empty
                olGarnovexFolder.WebViewURL = olFlderWebView
                olGarnovexFolder.WebViewOn = True

            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            olApp = Nothing
            olWorkingAddIn = Nothing
            olCurrentFolder = Nothing
            olGarnovexFolder = Nothing
            olDefaultFolder = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as ShowWebView4psoSMS, driving frmContainer_garnovexAbsence.
    ''' </summary>
    Friend Sub ShowWebView4psoAbsence()
        Dim olApp As Outlook.Application
        Dim olWorkingAddIn As OutlookAddIn

        Dim olCurrentFolder As Outlook.MAPIFolder
        Dim olDefaultFolder As Outlook.MAPIFolder
        Dim olGarnovexFolder As Outlook.MAPIFolder

        'not create errors at UNCLOSED (not unloeaded) add-ins
        Try

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            olWorkingAddIn = CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn)

            olCurrentFolder = olApp.ActiveExplorer.CurrentFolder

            'Das olGARNOVEX-Verzeichnis wird in der gleichen Hierachieebene
            'wie Posteingang abgelegt. Unter Outlook2000 wird dafür der
            'Ordner "Entwürfe" verwendet, da bei dieser Version
            'noch keine Unterordner über die Outlook-Oberfläche erstellt
            'werden konnten!
            olDefaultFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)
            If GetOutlookVersion() = 2000 Then
                olGarnovexFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderDrafts)
            Else
                olGarnovexFolder = CType(olDefaultFolder.Parent, Outlook.MAPIFolder)
            End If

            'Jetzt kann die WebView aktiviert und die URL zugewiesen werden.
            Dim olFlderPath As String = GetFolderFullPath(olGarnovexFolder)
            Dim olFlderWebView As String = olGarnovexFolder.WebViewURL

            If Not olFlderPath Is Nothing Then
                olWorkingAddIn.frmContainer_garnovexAbsence.FolderName = olFlderPath
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                'if current folder is target folder, actual WebView will not be loading, so we "toggle" it!
                If olCurrentFolder.EntryID = olGarnovexFolder.EntryID Then
                    olApp.ActiveExplorer.CurrentFolder = olDefaultFolder
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                    Application.DoEvents()
                End If

                olApp.ActiveExplorer.CurrentFolder = olGarnovexFolder
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                olWorkingAddIn.frmContainer_garnovexAbsence.FolderName = String.Empty
                olGarnovexFolder.WebViewURL = olFlderWebView
                olGarnovexFolder.WebViewOn = True

            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            olApp = Nothing
            olWorkingAddIn = Nothing
            olCurrentFolder = Nothing
            olGarnovexFolder = Nothing
            olDefaultFolder = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as ShowWebView4psoSMS, driving frmContainer_garnovexTimeCatcher.
    ''' </summary>
    Friend Sub ShowWebView4psoTimeCatcher()
        Dim olApp As Outlook.Application
        Dim olWorkingAddIn As OutlookAddIn

        Dim olCurrentFolder As Outlook.MAPIFolder
        Dim olDefaultFolder As Outlook.MAPIFolder
        Dim olGarnovexFolder As Outlook.MAPIFolder

        'not create errors at UNCLOSED (not unloeaded) add-ins
        Try

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            olWorkingAddIn = CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn)

            olCurrentFolder = olApp.ActiveExplorer.CurrentFolder

            'Das olGARNOVEX-Verzeichnis wird in der gleichen Hierachieebene
            'wie Posteingang abgelegt. Unter Outlook2000 wird dafür der
            'Ordner "Entwürfe" verwendet, da bei dieser Version
            'noch keine Unterordner über die Outlook-Oberfläche erstellt
            'werden konnten!
            olDefaultFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)
            If GetOutlookVersion() = 2000 Then
                olGarnovexFolder = olApp.Session.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderDrafts)
            Else
                olGarnovexFolder = CType(olDefaultFolder.Parent, Outlook.MAPIFolder)
            End If

            'Jetzt kann die WebView aktiviert und die URL zugewiesen werden.
            Dim olFlderPath As String = GetFolderFullPath(olGarnovexFolder)
            Dim olFlderWebView As String = olGarnovexFolder.WebViewURL

            If Not olFlderPath Is Nothing Then
                olWorkingAddIn.frmContainer_garnovexTimeCatcher.FolderName = olFlderPath
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                'if current folder is target folder, actual WebView will not be loading, so we "toggle" it!
                If olCurrentFolder.EntryID = olGarnovexFolder.EntryID Then
                    olApp.ActiveExplorer.CurrentFolder = olDefaultFolder
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                    Application.DoEvents()
                End If

                olApp.ActiveExplorer.CurrentFolder = olGarnovexFolder
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                Application.DoEvents()

                olWorkingAddIn.frmContainer_garnovexTimeCatcher.FolderName = String.Empty
                olGarnovexFolder.WebViewURL = olFlderWebView
                olGarnovexFolder.WebViewOn = True

            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            olApp = Nothing
            olWorkingAddIn = Nothing
            olCurrentFolder = Nothing
            olGarnovexFolder = Nothing
            olDefaultFolder = Nothing
        End Try

    End Sub

#End Region

#Region "garnovexWorkflow related functions"

    ''' <summary>
    ''' Serializes the workflow object to XML with XmlSerializer, reads the bytes back as UTF-8
    ''' text, encrypts that text with clsCryptFIPS or clsCrypt depending on IsFipsEncoded, and
    ''' writes the result as UTF-8 into the user's temp folder. Returns the file path, or Nothing
    ''' after the error dialog. ConvertFile2WorkflowData reverses each step, so both sides need the
    ''' same IsFipsEncoded setting for a file to be readable.
    ''' </summary>
    Friend Function ConvertWorkflowData2File(ByRef objWrkFlData As clsWorkflow) As String

        Dim strTempFile As String
        Dim serializer As XmlSerializer
        Dim loader() As Byte
        Dim ms As MemoryStream
        Dim strEncrypted As String
        Dim objCrypt As ICrypt

        ' The name is AntragID, a timestamp to the second, then the "_garnovexWorkflow.data"
        ' suffix that GetWorkflowDataFromSelectetItem looks for. Two calls for the same AntragID
        ' within one second produce the same name, and the later file replaces the earlier.
        strTempFile = System.IO.Path.GetTempPath() & objWrkFlData.AntragID & "_" & Format(DateTime.Now, "yyyyMMddHHmmss") & "_garnovexWorkflow.data"
        serializer = Nothing
        loader = Nothing
        ms = Nothing

        Try

            ms = New MemoryStream
            serializer = New XmlSerializer(GetType(clsWorkflow))
            serializer.Serialize(ms, objWrkFlData)

            ReDim loader(CInt(ms.Length))
            loader = ms.ToArray

            'Ausgewählten Verschlüsselungsalgorithmus verwenden
            If IsFipsEncoded Then objCrypt = New clsCryptFIPS() Else objCrypt = New clsCrypt

            'encodieren
            strEncrypted = System.Text.Encoding.UTF8.GetString(loader, 0, loader.Length)
            ' The XML is encrypted as one string, so the file holds the cipher text rather than
            ' readable XML.
            strEncrypted = objCrypt.Encrypt(strEncrypted)
            System.IO.File.WriteAllText(strTempFile, strEncrypted, System.Text.Encoding.UTF8)

        Catch ex As Exception
            HandleExeption(ex)
            ' Returning from inside Catch still runs Finally, which closes and disposes the memory
            ' stream.
            Return Nothing
        Finally
            serializer = Nothing
            loader = Nothing
            If Not ms Is Nothing Then
                ms.Close()
                ms.Dispose()
                ms = Nothing
            End If
        End Try

        Return strTempFile

    End Function

    ''' <summary>
    ''' Reads the file as UTF-8 text, decrypts it with the cipher that IsFipsEncoded selects,
    ''' encodes the plain text back to UTF-8 bytes and deserializes a clsWorkflow from them. Returns
    ''' Nothing, after the error dialog, when the file cannot be read, decryption fails or the XML
    ''' does not fit the class.
    ''' </summary>
    Friend Function ConvertFile2WorkflowData(ByVal strFile As String) As clsWorkflow

        Dim objFile As clsWorkflow = Nothing
        Dim deserializer As XmlSerializer = Nothing
        Dim loader() As Byte = Nothing
        Dim ms As MemoryStream = Nothing
        Dim strDecrypted As String
        Dim objCrypt As ICrypt

        Try
            'Ausgewählten Verschlüsselungsalgorithmus verwenden
            If IsFipsEncoded Then objCrypt = New clsCryptFIPS() Else objCrypt = New clsCrypt

            'decodieren
            strDecrypted = System.IO.File.ReadAllText(strFile, System.Text.Encoding.UTF8)
            strDecrypted = objCrypt.Decrypt(strDecrypted)
            ReDim loader(System.Text.Encoding.UTF8.GetByteCount(strDecrypted))
            loader = System.Text.Encoding.UTF8.GetBytes(strDecrypted)

            ms = New MemoryStream(loader)
            deserializer = New XmlSerializer(GetType(clsWorkflow))
            objFile = CType(deserializer.Deserialize(ms), clsWorkflow)

        Catch ex As Exception
            HandleExeption(ex)
            Return Nothing
        Finally
            deserializer = Nothing
            loader = Nothing
            If Not ms Is Nothing Then
                ms.Close()
                ms.Dispose()
                ms = Nothing
            End If
        End Try

        Return objFile

    End Function

    ''' <summary>
    ''' Examines the first item in the active explorer's selection. If it is a mail with exactly one
    ''' attachment whose name ends with _garnovexWorkflow.data in any letter case, that attachment
    ''' is saved to the temp folder and decoded with ConvertFile2WorkflowData. The mail's EntryID
    ''' and its folder's StoreID are then stored on the add-in instance for
    ''' GetSelectedEMailProcessDate. A selection that does not qualify returns Nothing and leaves
    ''' the stored IDs unchanged. Any error returns Nothing and clears both IDs, without a dialog.
    ''' </summary>
    Friend Function GetWorkflowDataFromSelectetItem() As clsWorkflow

        Dim olApp As Outlook.Application
        Dim olObject As Object

        GetWorkflowDataFromSelectetItem = Nothing

        Try

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            olObject = olApp.ActiveExplorer.Selection(1)

            If TypeOf (olObject) Is Outlook.MailItem Then
                With CType(olObject, Outlook.MailItem)
                    ' AndAlso keeps the file-name test from running on a mail without attachments.
                    ' Outlook collections are 1-based, so Attachments(1) is the single attachment.
                    If .Attachments.Count = 1 AndAlso
                            .Attachments(1).FileName.ToString.ToUpper.EndsWith("_garnovexWorkflow.data".ToUpper) Then

                        ' GetFileName keeps only the name part of the attachment's FileName, so
                        ' the copy is written directly into the temp folder under that name.
                        Dim strTempFile As String = System.IO.Path.GetTempPath() & System.IO.Path.GetFileName(.Attachments(1).FileName)
                        .Attachments(1).SaveAsFile(strTempFile)
                        Application.DoEvents()
                        GetWorkflowDataFromSelectetItem = ConvertFile2WorkflowData(strTempFile)

                        CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).strSelMailEntryID = .EntryID
                        ' The StoreID comes from the mail's parent folder. Together with the
                        ' EntryID it lets Session.GetItemFromID open this mail again later.
                        CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).strSelMailStoreID = CType(.Parent, Outlook.MAPIFolder).StoreID

                    End If
                End With
            End If

        Catch ex As Exception
            GetWorkflowDataFromSelectetItem = Nothing
            CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).strSelMailEntryID = Nothing
            CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).strSelMailStoreID = Nothing
        Finally
            olObject = Nothing
            olApp = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Asks Redemption for the current user's display name. It falls back to the Outlook session's
    ''' CurrentUser when that name is empty or reads UNKNOWN in any letter case. On error the dialog
    ''' is shown and the value reached so far is returned, which is Nothing if the Redemption call
    ''' itself failed.
    ''' </summary>
    Friend Function GetCurrentUserName() As String

        Dim objOlApp As Outlook.Application
        Dim rdoSession As RDOSession = Redemption.RedemptionLoader.new_RDOSession()

        GetCurrentUserName = Nothing

        Try
            rdoSession.Logon()
            GetCurrentUserName = rdoSession.CurrentUser.Name

            rdoSession.Logoff()

            If String.IsNullOrEmpty(GetCurrentUserName) OrElse GetCurrentUserName.ToUpper = "UNKNOWN" Then
                objOlApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
                GetCurrentUserName = objOlApp.Session.CurrentUser.Name
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            rdoSession = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Uses the same Redemption-first lookup for the SMTP address. Only an empty or missing address
    ''' triggers the fallback to the Outlook session's CurrentUser.Address.
    ''' </summary>
    Friend Function GetCurrentUserEMail() As String

        Dim objOlApp As Outlook.Application
        Dim rdoSession As RDOSession = Redemption.RedemptionLoader.new_RDOSession()

        GetCurrentUserEMail = Nothing

        Try
            rdoSession.Logon()
            GetCurrentUserEMail = rdoSession.CurrentUser.SMTPAddress

            rdoSession.Logoff()

            If String.IsNullOrEmpty(GetCurrentUserEMail) Then
                objOlApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
                GetCurrentUserEMail = objOlApp.Session.CurrentUser.Address
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            rdoSession = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the decision code of the last entry in Empfänger, the most recently added recipient.
    ''' Returns -1 when the data is Nothing, when the list is empty or when anything throws.
    ''' </summary>
    Friend Function GetApplicationState(ByRef objWrkFlData As clsWorkflow) As Integer

        Try

            Dim intCnt As Integer

            If objWrkFlData Is Nothing Then
                Return -1
            End If

            'Derzeit aktueller Entscheider
            intCnt = objWrkFlData.Empfänger.Count
            If intCnt = 0 Then
                Return -1
            End If

            Return objWrkFlData.Empfänger.Item(intCnt - 1).EntscheidungID

        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Builds the request summary as text lines: applicant name, personnel number, request kind,
    ''' period, a blank line and the remark. Labels come from the language object; dates use its
    ''' TXT0016 pattern and times its TXT0017 pattern. With blnShowAsAnonym the kind line shows
    ''' TXT0127 instead of AntragsartText. Returns Nothing when objWrkFlData is Nothing.
    ''' </summary>
    Friend Function GetApplicationData(ByRef objWrkFlData As clsWorkflow, ByRef objLang As clsLanguages, blnShowAsAnonym As Boolean) As String

        Dim strAntrag As New System.Text.StringBuilder

        If Not objWrkFlData Is Nothing Then
            'Personalien zum Antragsteller
            strAntrag.AppendLine(objLang.garnovexWorkflow.TXT0002 & ": " & objWrkFlData.AntragstellerName)
            strAntrag.AppendLine(objLang.garnovexWorkflow.TXT0003 & ": " & objWrkFlData.AntragstellerPersNr)
            If blnShowAsAnonym Then
                strAntrag.AppendLine(objLang.garnovexWorkflow.TXT0004 & ": " & objLang.garnovexWorkflow.TXT0127)
            Else
                strAntrag.AppendLine(objLang.garnovexWorkflow.TXT0004 & ": " & objWrkFlData.AntragsartText)
            End If

            'Zeitraum
            If objWrkFlData.ZeitAngegeben Then
                ' With ZeitAngegeben the period reads DatumVon ZeitVon - DatumBis ZeitBis.
                ' Otherwise it shows only the two dates joined by a dash.
                strAntrag.AppendLine(objLang.garnovexWorkflow.TXT0049 & ": " & Format(objWrkFlData.DatumVon, objLang.General.TXT0016) & " " & Format(objWrkFlData.ZeitVon, objLang.General.TXT0017) &
                                                                    " - " & Format(objWrkFlData.DatumBis, objLang.General.TXT0016) & " " & Format(objWrkFlData.ZeitBis, objLang.General.TXT0017))
            Else
                strAntrag.AppendLine(objLang.garnovexWorkflow.TXT0049 & ": " & Format(objWrkFlData.DatumVon, objLang.General.TXT0016) & " - " & Format(objWrkFlData.DatumBis, objLang.General.TXT0016))
            End If

            'Bemerkung
            strAntrag.AppendLine("")
            strAntrag.AppendLine(objLang.garnovexWorkflow.TXT0010 & ":")
            ' A remark of Nothing and an empty remark both print the TXT0050 placeholder between
            ' dashes.
            If objWrkFlData.Bemerkung Is Nothing OrElse objWrkFlData.Bemerkung.Length = 0 Then
                strAntrag.AppendLine("-" & objLang.garnovexWorkflow.TXT0050 & "-")
            Else
                strAntrag.AppendLine(objWrkFlData.Bemerkung)
            End If

            GetApplicationData = strAntrag.ToString
        Else
            GetApplicationData = Nothing
        End If

        strAntrag = Nothing

    End Function

    ''' <summary>
    ''' Joins GetApplicationData, the list from GetPreviousDecider and the notes from
    ''' GetDeciderNotes under their headings, then trims whitespace at both ends. With objWrkFlData
    ''' Nothing the three helpers return Nothing, AppendLine adds only line breaks, and just the two
    ''' headings remain after Trim.
    ''' </summary>
    Friend Function GetApplicationHistory(ByRef objWrkFlData As clsWorkflow, ByRef objLang As clsLanguages, blnShowAsAnonym As Boolean) As String

        Dim strAntrag As New System.Text.StringBuilder

        strAntrag.AppendLine(GetApplicationData(objWrkFlData, objLang, blnShowAsAnonym))

        'bisherige Entscheider auflisten
        strAntrag.AppendLine(objLang.garnovexWorkflow.TXT0011 & ":")
        strAntrag.AppendLine(GetPreviousDecider(objWrkFlData, objLang))

        'bisherige Bemerkungen der Entscheider auflisten
        strAntrag.AppendLine(objLang.garnovexWorkflow.TXT0010 & ":")
        strAntrag.AppendLine(GetDeciderNotes(objWrkFlData, objLang))

        Return strAntrag.ToString.Trim

    End Function

    ''' <summary>
    ''' Lists each recipient whose EntscheidungID is above 0 as label, date and name separated by
    ''' two spaces. IDs 3 and 4 get the TXT0046 label and every other positive ID gets TXT0045. An
    ''' empty recipient list gives the TXT0050 placeholder between dashes, but a list in which
    ''' nobody has decided yet gives an empty string. Returns Nothing for Nothing input.
    ''' </summary>
    Friend Function GetPreviousDecider(ByRef objWrkFlData As clsWorkflow, ByRef objLang As clsLanguages) As String

        Dim strEmpf As New System.Text.StringBuilder
        Dim objEmpf As clsWorkflow.clsEmpfänger
        Dim i As Integer

        If Not objWrkFlData Is Nothing Then

            'Prüfen ob es überhaupt einen Vorgänger gibt -> objWrkFlData.Empfänger.Count > 0
            If objWrkFlData.Empfänger.Count = 0 Then
                strEmpf.AppendLine("-" & objLang.garnovexWorkflow.TXT0050 & "-")
            Else

                For i = 0 To objWrkFlData.Empfänger.Count - 1
                    objEmpf = objWrkFlData.Empfänger(i)

                    'Hier wird absichtlich nicht auf Zustimmung|ZweiterEntscheider geprüft, denn der ERSTE Entscheider, kann auch ablehnen!
                    'dieses zusammentatschen des HisTexts, wird jedoch auch später wieder hier gemacht. Sollte so zentraliser werden..
                    If objEmpf.EntscheidungID > 0 Then

                        'Im ersten Moment ist mir lieber, dass jeder weiss, ob er die Email erhalten hat um den Antrag zu entscheiden oder um nur um zu informieren...das ist doch sonst ziemlich frustierend
                        If objEmpf.EntscheidungID = 3 OrElse objEmpf.EntscheidungID = 4 Then
                            strEmpf.Append(objLang.garnovexWorkflow.TXT0046 & "  ")
                        Else
                            strEmpf.Append(objLang.garnovexWorkflow.TXT0045 & "  ")
                        End If
                        strEmpf.Append(objEmpf.EntscheidungDatum & "  ")
                        strEmpf.Append(objEmpf.Name)
                        strEmpf.AppendLine()

                    End If

                    objEmpf = Nothing

                Next
            End If

            GetPreviousDecider = strEmpf.ToString

        Else
            GetPreviousDecider = Nothing
            Exit Function
        End If

        strEmpf = Nothing

    End Function

    ''' <summary>
    ''' Collects the name, the remark and a blank line for every recipient whose EntscheidungID is
    ''' above 0. Only a remark of Nothing is replaced by the TXT0050 placeholder between dashes; an
    ''' empty remark prints an empty line. With no decided recipient the result is an empty string.
    ''' </summary>
    Friend Function GetDeciderNotes(ByRef objWrkFlData As clsWorkflow, ByRef objLang As clsLanguages) As String

        Dim strBem As New System.Text.StringBuilder
        Dim objEmpf As clsWorkflow.clsEmpfänger
        Dim i As Integer

        If Not objWrkFlData Is Nothing Then

            For i = 0 To objWrkFlData.Empfänger.Count - 1
                objEmpf = objWrkFlData.Empfänger(i)

                'Hier wird absichtlich nicht auf Zustimmung|ZweiterEntscheider geprüft, denn der ERSTE Entscheider, kann auch ablehnen!
                If objEmpf.EntscheidungID > 0 Then
                    strBem.AppendLine(objEmpf.Name)
                    ' IIf evaluates both arguments before choosing. Both are plain values here,
                    ' and ToString turns the Object result back into text.
                    strBem.AppendLine(IIf(objEmpf.Bemerkung Is Nothing, "-" & objLang.garnovexWorkflow.TXT0050 & "-", objEmpf.Bemerkung).ToString)
                    strBem.AppendLine()
                End If

                objEmpf = Nothing
            Next

            GetDeciderNotes = strBem.ToString

        Else
            GetDeciderNotes = Nothing
            Exit Function
        End If

        strBem = Nothing

    End Function

    ''' <summary>
    ''' Walks up the Parent chain, putting a backslash and each folder's name in front of the text
    ''' so far, until a parent is no longer a MAPIFolder, then adds one more backslash. For an inbox
    ''' under a store root named Mailbox the text grows from \Inbox to \Mailbox\Inbox, and the
    ''' result is \\Mailbox\Inbox. Returns Nothing for a Nothing folder.
    ''' </summary>
    Friend Function GetFolderFullPath(ByVal objFolder As Outlook.MAPIFolder) As String

        Dim strTemp As String = Nothing

        If objFolder Is Nothing Then Return Nothing

        Dim olObject As Object

        Do

            strTemp = "\" & objFolder.Name & strTemp
            olObject = objFolder.Parent
            ' The root folder's parent is the NameSpace object, not a MAPIFolder, and that ends
            ' the loop.
            If TypeOf olObject Is Outlook.MAPIFolder Then
                objFolder = CType(olObject, Outlook.MAPIFolder)
            Else
                Exit Do
            End If
        Loop

        strTemp = "\" & strTemp
        Return strTemp

    End Function

    Friend Sub KillTemporaryWorkflowDataFiles()

    End Sub

    ''' <summary>
    ''' Deletes every appointment in the default calendar that the Mileage filter matches. The loop
    ''' runs from Count down to 1 because deleting item i leaves the indices below it unchanged,
    ''' whereas a forward loop would skip the item that moves into the freed slot. Items in the
    ''' result that are not appointments are left alone.
    ''' </summary>
    Friend Sub RemoveAppointmentFromPrivateCalendar(ByVal AntragID As String)
        Dim olApp As Outlook.Application
        Dim olPrivateCalendarFolder As Outlook.MAPIFolder
        Dim olAppointment As Outlook.AppointmentItem
        Dim olAppointments As Outlook.Items
        Dim i As Integer

        Try

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            olPrivateCalendarFolder = olApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)

            ' Matches only items whose Mileage is exactly "garnovexWorkflowID:" followed by
            ' AntragID. Mileage serves as a hidden tag for this add-in.
            olAppointments = olPrivateCalendarFolder.Items.Restrict("[Mileage] = 'garnovexWorkflowID:" & AntragID & "'")

            For i = olAppointments.Count To 1 Step -1
                If TypeOf (olAppointments.Item(i)) Is Outlook.AppointmentItem Then
                    olAppointment = CType(olAppointments.Item(i), Outlook.AppointmentItem)
                    olAppointment.Delete()
                    Application.DoEvents()
                End If
            Next

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            olAppointment = Nothing
            olAppointments = Nothing
            olPrivateCalendarFolder = Nothing
            olApp = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same Mileage filter as RemoveAppointmentFromPrivateCalendar and marks each matching
    ''' appointment as out of office, saving each one after the change.
    ''' </summary>
    Friend Sub ChangeAppointmentStateToOutOfOffice(ByVal AntragID As String)
        Dim olApp As Outlook.Application
        Dim olPrivateCalendarFolder As Outlook.MAPIFolder
        Dim olAppointment As Outlook.AppointmentItem
        Dim olAppointments As Outlook.Items
        Dim i As Integer

        Try

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            olPrivateCalendarFolder = olApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)

            olAppointments = olPrivateCalendarFolder.Items.Restrict("[Mileage] = 'garnovexWorkflowID:" & AntragID & "'")

            For i = olAppointments.Count To 1 Step -1
                If TypeOf (olAppointments.Item(i)) Is Outlook.AppointmentItem Then
                    olAppointment = CType(olAppointments.Item(i), Outlook.AppointmentItem)
                    olAppointment.BusyStatus = Outlook.OlBusyStatus.olOutOfOffice
                    olAppointment.Save()
                    Application.DoEvents()
                End If
            Next

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            olAppointment = Nothing
            olAppointments = Nothing
            olPrivateCalendarFolder = Nothing
            olApp = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites the subject and body of the appointments tagged with the request's ID after a
    ''' decision. The last recipient's decision picks the label: ID 2 gives TXT0045 and any other ID
    ''' gives TXT0046. The subject becomes kind (label date), and the body is the full named history
    ''' plus the German and English footer. Errors end the method without a dialog; this includes an
    ''' empty recipient list, where Item(-1) throws.
    ''' </summary>
    Friend Sub ChangeAppointmentContentAfterDecision(objWrkFlData As clsWorkflow, ByRef objLang As clsLanguages)
        Dim olApp As Outlook.Application
        Dim olPrivateCalendarFolder As Outlook.MAPIFolder
        Dim olAppointment As Outlook.AppointmentItem
        Dim olAppointments As Outlook.Items
        Dim i, intEmpfCnt, intEntscheidungID As Integer
        Dim strEntscheidungText As String

        Try

            'We need to change the body of this syncronized Appointment
            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            olPrivateCalendarFolder = olApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)

            olAppointments = olPrivateCalendarFolder.Items.Restrict("[Mileage] = 'garnovexWorkflowID:" & objWrkFlData.AntragID & "'")

            ' Index of the last recipient. The same index supplies both the decision ID and the
            ' date shown in the subject.
            intEmpfCnt = objWrkFlData.Empfänger.Count - 1

            intEntscheidungID = objWrkFlData.Empfänger.Item(intEmpfCnt).EntscheidungID
            If intEntscheidungID = 2 Then
                strEntscheidungText = objLang.garnovexWorkflow.TXT0045
            Else
                strEntscheidungText = objLang.garnovexWorkflow.TXT0046
            End If

            For i = olAppointments.Count To 1 Step -1
                If TypeOf (olAppointments.Item(i)) Is Outlook.AppointmentItem Then
                    olAppointment = CType(olAppointments.Item(i), Outlook.AppointmentItem)
                    olAppointment.Subject = objWrkFlData.AntragsartText & " (" & strEntscheidungText & " " & objWrkFlData.Empfänger.Item(intEmpfCnt).EntscheidungDatum & ")"
                    olAppointment.Body = GetApplicationHistory(objWrkFlData, objLang, False) & vbCrLf & _
                                            vbCrLf & _
                                            "Dieser Termin wurde durch garnovexWorkflow angelegt." & vbCrLf & _
                                            vbCrLf & _
                                            "This appointment was created by garnovexWorkflow."
                    olAppointment.Save()
                    Application.DoEvents()
                End If
            Next

        Catch ex As Exception
            Exit Try
        Finally
            olAppointment = Nothing
            olAppointments = Nothing
            olPrivateCalendarFolder = Nothing
            olApp = Nothing
        End Try


    End Sub

    ''' <summary>
    ''' Creates approval appointments as configured for the request kind.
    ''' clsApptAction.GetActionForID returns one row per target, with CalEntryID, CalStoreID, Anonym
    ''' and PubData. A row whose CalEntryID is the literal MS-SQL Server is handed to
    ''' clsDataConnector.CreateWorkflowAppointment. Every other row names a calendar folder by
    ''' EntryID and StoreID, where a new appointment is added and saved.
    ''' </summary>
    Friend Sub CreateAppointmentOnApproval(ByRef objWrkFlData As clsWorkflow, ByRef objLang As clsLanguages)

        Dim olApp As Outlook.Application = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
        Dim olFolder As Outlook.MAPIFolder
        Dim olCalendar As Outlook.AppointmentItem
        Dim olUProp As Outlook.UserProperty
        Dim objApt As New clsApptAction
        Dim lstApt As List(Of DataRow)
        Dim isAnonym As Boolean
        Dim strEntryID As String
        Dim strStoreID As String
        Dim objTemp As DataRow

        Try

            lstApt = objApt.GetActionForID(objWrkFlData.AntragsartID)

            'Kalendareinträge für jeden Anwender erstellen, wie in der Datenbank definiert
            For i As Integer = 0 To lstApt.Count - 1
                objTemp = lstApt(i)
                strEntryID = objTemp("CalEntryID").ToString
                strStoreID = objTemp("CalStoreID").ToString
                isAnonym = CType(objTemp("Anonym"), Boolean)

                If strEntryID <> "MS-SQL Server" Then

                    ' A Nothing result leaves through Exit Sub, which skips all remaining rows;
                    ' Finally still releases the references.
                    olFolder = olApp.Session.GetFolderFromID(strEntryID, strStoreID)

                    'Wenn in der Datenbank ein MAPIFolder nicht mehr korrekt hinterlegt ist, dann brechen wir ab
                    If olFolder Is Nothing Then
                        Exit Sub
                    End If
                    olCalendar = CType(olFolder.Items.Add, Outlook.AppointmentItem)

                    'Set start/end data/time and change appointment to AllDayEvent for full day dates
                    If objWrkFlData.ZeitAngegeben Then
                        olCalendar.Start = objWrkFlData.ZeitVon
                        olCalendar.End = objWrkFlData.ZeitBis
                        olCalendar.AllDayEvent = False
                    Else
                        olCalendar.Start = objWrkFlData.DatumVon
                        ' An all-day appointment ends at midnight after its last day, hence the
                        ' added day. DatumVon on day 10 and DatumBis on day 12 give a start on day
                        ' 10 and an end on day 13, a three-day event.
                        olCalendar.End = DateAdd(DateInterval.Day, 1, objWrkFlData.DatumBis)
                        olCalendar.AllDayEvent = True
                    End If

                    'Enable correct subject
                    If isAnonym Then
                        ' Anonymous rows hide the request kind: the subject uses TXT0127 plus the
                        ' applicant's name, and ApplicationTypeID holds the literal Anonym instead
                        ' of the kind's ID.
                        olCalendar.Subject = objLang.garnovexWorkflow.TXT0127 & " (" & objWrkFlData.AntragstellerName & ")"

                        ' UserProperties.Add with False for AddToFolderFields stores the property
                        ' on this item only, without adding a field to the folder.
                        olUProp = olCalendar.UserProperties.Add("ApplicationTypeID", Outlook.OlUserPropertyType.olText, False)
                        olUProp.Value = "Anonym"

                        olUProp = olCalendar.UserProperties.Add("ApplicationTypeName", Outlook.OlUserPropertyType.olText, False)
                        olUProp.Value = objLang.garnovexWorkflow.TXT0127

                    Else
                        olCalendar.Subject = objWrkFlData.AntragsartText & " (" & objWrkFlData.AntragstellerName & ")"

                        olUProp = olCalendar.UserProperties.Add("ApplicationTypeID", Outlook.OlUserPropertyType.olText, False)
                        olUProp.Value = objWrkFlData.AntragsartID

                        olUProp = olCalendar.UserProperties.Add("ApplicationTypeName", Outlook.OlUserPropertyType.olText, False)
                        olUProp.Value = objWrkFlData.AntragsartText

                    End If

                    ' Mileage gets a fixed marker text here, the same for anonymous and named
                    ' entries.
                    olCalendar.Mileage = "garnovexWorkflowAppointment"
                    olUProp = olCalendar.UserProperties.Add("ApplicantName", Outlook.OlUserPropertyType.olText, False)
                    olUProp.Value = objWrkFlData.AntragstellerName
                    olUProp = olCalendar.UserProperties.Add("ApplicantPersNo", Outlook.OlUserPropertyType.olText, False)
                    olUProp.Value = objWrkFlData.AntragstellerPersNr

                    'Enable correct Status-Marker
                    olCalendar.BusyStatus = CType(BusyStatusForAppointmentInPublicCalendar, Outlook.OlBusyStatus)

                    'Set the correct appoinment history for user
                    If Convert.ToBoolean(objTemp("PubData")) Then
                        ' PubData selects the body: either the request history, anonymised as well
                        ' when isAnonym is set, or only the bilingual footer.
                        olCalendar.Body = GetApplicationHistory(objWrkFlData, objLang, isAnonym) & vbCrLf &
                                        "Dieser Termin wurde durch garnovexWorkflow angelegt." & vbCrLf &
                                        vbCrLf &
                                        "This appointment was created by garnovexWorkflow."
                    Else
                        olCalendar.Body = "Dieser Termin wurde durch garnovexWorkflow angelegt." & vbCrLf &
                                        vbCrLf &
                                        "This appointment was created by garnovexWorkflow."
                    End If

                    olCalendar.Save()
                    Application.DoEvents()

                Else

                    ' Rows marked for the database get their appointment through clsDataConnector
                    ' with the same anonymity flag; no Outlook folder is opened for them.
                    Dim dataConnector = New clsDataConnector
                    dataConnector.CreateWorkflowAppointment(objWrkFlData, objLang, isAnonym)

                End If

            Next

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            olApp = Nothing
            olFolder = Nothing
            olCalendar = Nothing
            olUProp = Nothing
            objApt = Nothing
            lstApt = Nothing
            objTemp = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Sends one plain-text information mail per row from clsEmailAction.GetActionForID, addressed
    ''' to that row's RecipEMail. The subject holds applicant, kind and the period as short dates.
    ''' PubData selects between the full history and the request data alone, and neither is
    ''' anonymised. MarkDecisonEMailAsImportant sets high importance. Recipient, body and sending go
    ''' through a Redemption SafeMailItem that wraps the new Outlook mail.
    ''' </summary>
    Friend Sub SendEMailOnApproval(ByRef objWrkFlData As clsWorkflow, ByRef objLang As clsLanguages)

        Dim olApp As Outlook.Application = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
        Dim olMail As Outlook.MailItem
        Dim rdoMail As SafeMailItem
        Dim objEml As New clsEmailAction
        Dim lstEml As List(Of DataRow)
        Dim strFixedBody As String
        Dim strFixedBodyEng As String

        Try

            lstEml = objEml.GetActionForID(objWrkFlData.AntragsartID)

            'Emails an alle Adressen senden, welche dafür stehen.
            For i As Integer = 0 To lstEml.Count - 1

                olMail = CType(olApp.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
                If MarkDecisonEMailAsImportant Then olMail.Importance = Outlook.OlImportance.olImportanceHigh

                olMail.Subject = "garnovexWorkflow - Information (" & objWrkFlData.AntragstellerName & " / " &
                                                    objWrkFlData.AntragsartText & " / " &
                                                    objWrkFlData.DatumVon.ToShortDateString & " - " & objWrkFlData.DatumBis.ToShortDateString & ")"

                olMail.BodyFormat = Outlook.OlBodyFormat.olFormatPlain

                ' A new SafeMailItem is created for each mail and bound to the Outlook item
                ' through Item before any recipient or body is set.
                rdoMail = Redemption.RedemptionLoader.new_SafeMailItem()
                rdoMail.Item = olMail

                rdoMail.Recipients.Add(lstEml(i)("RecipEMail").ToString)

                strFixedBody = "Diese EMail wurde durch garnovexWorkflow versendet" & vbCrLf &
                                "um Sie über einen genehmigten Antrag zu informieren."

                strFixedBodyEng = "This email was sent by garnovexWorkflow" & vbCrLf &
                                    "for get information about a approved application."

                If Convert.ToBoolean(lstEml(i)("PubData")) Then
                    rdoMail.Body = GetApplicationHistory(objWrkFlData, objLang, False) & vbCrLf &
                                    strFixedBody & vbCrLf &
                                    vbCrLf &
                                    strFixedBodyEng
                Else
                    rdoMail.Body = GetApplicationData(objWrkFlData, objLang, False) & vbCrLf &
                                    strFixedBody & vbCrLf &
                                    vbCrLf &
                                    strFixedBodyEng
                End If

                rdoMail.Send()
                Application.DoEvents()
            Next

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            rdoMail = Nothing
            olMail = Nothing
            olApp = Nothing
            objEml = Nothing
            lstEml = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns 1900-01-01 00:00, which stands for no date, when the stored mail cannot be opened,
    ''' has no "garnovexWorkflowInfo:EMailProcessed" property, or on an error.
    ''' </summary>
    Friend Function GetSelectedEMailProcessDate() As DateTime

        Dim olApp As Outlook.Application
        Dim olMailItem As Outlook.MailItem
        Dim olUserProperty As Outlook.UserProperty
        Dim strEntryID As String
        Dim strStoreID As String

        Try

            GetSelectedEMailProcessDate = New DateTime(1900, 1, 1, 0, 0, 0)

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            strEntryID = CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).strSelMailEntryID
            strStoreID = CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).strSelMailStoreID

            ' The IDs are those last stored by GetWorkflowDataFromSelectetItem. A stored item that
            ' is not a mail fails the cast and takes the error path.
            olMailItem = CType(olApp.Session.GetItemFromID(strEntryID, strStoreID), Outlook.MailItem)
            If olMailItem Is Nothing Then Exit Try
            olUserProperty = olMailItem.UserProperties.Find("garnovexWorkflowInfo:EMailProcessed")
            If olUserProperty Is Nothing Then Exit Try

            ' Convert.ToDateTime parses the property value. A value that is not a date throws and
            ' takes the same error path.
            GetSelectedEMailProcessDate = Convert.ToDateTime(olUserProperty.Value)

        Catch ex As Exception
            GetSelectedEMailProcessDate = New DateTime(1900, 1, 1, 0, 0, 0)
            HandleExeption(ex)
        Finally
            olMailItem = Nothing
            olUserProperty = Nothing
            olApp = Nothing
        End Try

    End Function

#End Region

#Region "Own Control functions"

    ''' <summary>
    ''' Fills a rounded rectangle by tracing four edges and four quarter arcs of diameter 2*radius,
    ''' clockwise from the top left. Angles are in degrees, start at the positive x-axis and grow
    ''' clockwise, so the top-right arc runs from 270 to 360. Consecutive segments of one figure are
    ''' joined by straight lines, which bridges the small steps between line ends and arc starts.
    ''' Example: rect 0,0,100,40 with radius 5 draws the top edge from x 5 to x 90 and the top-right
    ''' arc inside the box 90,0,10,10.
    ''' </summary>
    Friend Sub DrawRoundRectangle(graphicobject As System.Drawing.Graphics, backcolor As System.Drawing.Color, rect As Rectangle, radius As Integer)
        Dim path As System.Drawing.Drawing2D.GraphicsPath

        path = New System.Drawing.Drawing2D.GraphicsPath()

        'top line
        path.AddLine(rect.Left + radius, rect.Top, rect.Left + rect.Width - radius * 2, rect.Top)

        'top right arc
        path.AddArc(rect.Left + rect.Width - radius * 2, rect.Top, radius * 2, radius * 2, 270, 90)

        'right line
        path.AddLine(rect.Left + rect.Width, rect.Top + radius, rect.Left + rect.Width, rect.Top + rect.Height - radius * 2)

        'bottom right arc
        path.AddArc(rect.Left + rect.Width - radius * 2, rect.Top + rect.Height - radius * 2, radius * 2, radius * 2, 0, 90)

        'bottom line
        path.AddLine(rect.Left + rect.Width - radius * 2, rect.Top + rect.Height, rect.Left + radius, rect.Top + rect.Height)

        'bottom left arc
        path.AddArc(rect.Left, rect.Top + rect.Height - radius * 2, radius * 2, radius * 2, 90, 90)

        'left line
        path.AddLine(rect.Left, rect.Top + rect.Height - radius * 2, rect.Left, rect.Top + radius)

        'top left arc
        path.AddArc(rect.Left, rect.Top, radius * 2, radius * 2, 180, 90)

        ' CloseFigure joins the end of the top-left arc back to the start of the top edge.
        path.CloseFigure()

        Using brush As New System.Drawing.SolidBrush(backcolor)
            graphicobject.FillPath(brush, path)
        End Using
        path.Dispose()

    End Sub

    ''' <summary>
    ''' Border variant. It first fills the whole rectangle with bordercolor through the overload
    ''' above, then shrinks it by borderwidth on every side and fills the inner shape with
    ''' backcolor, which leaves a ring of bordercolor. Example: rect 0,0,100,40 with borderwidth 2
    ''' gives an inner rect of 2,2,96,36. Both shapes use the same radius.
    ''' </summary>
    Friend Sub DrawRoundRectangle(graphicobject As System.Drawing.Graphics, backcolor As System.Drawing.Color, bordercolor As System.Drawing.Color, borderwidth As Single, rect As Rectangle, radius As Integer)
        Dim path As System.Drawing.Drawing2D.GraphicsPath

        ' CInt rounds borderwidth to the nearest integer with halves going to even, so 1.5 gives 2
        ' and 2.5 gives 2. rect is a structure passed by value, so Inflate below changes only this
        ' method's copy.
        path = New System.Drawing.Drawing2D.GraphicsPath

        'draw bordercolor
        DrawRoundRectangle(graphicobject, bordercolor, rect, radius)

        'inflate rect to fill backcolor
        rect.Inflate(CInt(borderwidth * -1), CInt(borderwidth * -1))

        'top line
        path.AddLine(rect.Left + radius, rect.Top, rect.Left + rect.Width - radius * 2, rect.Top)

        'top right arc
        path.AddArc(rect.Left + rect.Width - radius * 2, rect.Top, radius * 2, radius * 2, 270, 90)

        'right line
        path.AddLine(rect.Left + rect.Width, rect.Top + radius, rect.Left + rect.Width, rect.Top + rect.Height - radius * 2)

        'bottom right arc
        path.AddArc(rect.Left + rect.Width - radius * 2, rect.Top + rect.Height - radius * 2, radius * 2, radius * 2, 0, 90)

        'bottom line
        path.AddLine(rect.Left + rect.Width - radius * 2, rect.Top + rect.Height, rect.Left + radius, rect.Top + rect.Height)

        'bottom left arc
        path.AddArc(rect.Left, rect.Top + rect.Height - radius * 2, radius * 2, radius * 2, 90, 90)

        'left line
        path.AddLine(rect.Left, rect.Top + rect.Height - radius * 2, rect.Left, rect.Top + radius)

        'top left arc
        path.AddArc(rect.Left, rect.Top, radius * 2, radius * 2, 180, 90)

        path.CloseFigure()

        Using brush As New System.Drawing.SolidBrush(backcolor)
            graphicobject.FillPath(brush, path)
        End Using
        path.Dispose()

    End Sub

#End Region

#Region "garnovexAbsence related functions"

    ''' <summary>
    ''' Reads a pipe-separated file into a DataTable with two string columns, AbsenceID and
    ''' AbsenceName, one row per line, e.g. K|Sick leave. Rows.Add gets the split parts as its
    ''' values, so a line without a pipe fills only AbsenceID, and a line with more than two parts
    ''' throws because there are more values than columns. A missing file returns Nothing; after an
    ''' error, the rows read so far are returned.
    ''' </summary>
    Friend Function GetKindsOfAbsence(filename As String) As DataTable
        Dim fInfo As FileInfo
        Dim retDataTable As DataTable = Nothing
        Dim strTemp As String
        Dim strTempParts As String()
        Dim sr As StreamReader

        Try

            fInfo = New FileInfo(filename)

            If fInfo.Exists = False Then Exit Try

            sr = New StreamReader(fInfo.FullName)

            retDataTable = New DataTable
            retDataTable.Columns.Add("AbsenceID", Type.GetType("System.String"))
            retDataTable.Columns.Add("AbsenceName", Type.GetType("System.String"))

            While sr.EndOfStream = False
                strTemp = sr.ReadLine
                strTempParts = strTemp.Split(Convert.ToChar("|"))
                retDataTable.Rows.Add(strTempParts)
            End While

            sr.Close()

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            If Not sr Is Nothing Then sr.Close()
            sr = Nothing
        End Try

        Return retDataTable

    End Function

    ''' <summary>
    ''' Finds the Outlook folder configured for an absence kind. clsAbsenceDesignAndConfig supplies
    ''' EntryID and StoreID for the ID and name pair, and the session opens the folder from them.
    ''' Returns Nothing, after the error dialog, when the lookup or GetFolderFromID throws.
    ''' </summary>
    Friend Function GetFolderFromAbsence(absenceid As String, absencename As String, ByRef olApp As Outlook.Application) As Outlook.MAPIFolder

        'Objekte instanzieren
        Dim cad As clsAbsenceDesignAndConfig
        Dim olEntryID As String
        Dim olStoreID As String

        Try

            cad = New clsAbsenceDesignAndConfig

            olEntryID = cad.GetEntryID(absenceid, absencename)
            olStoreID = cad.GetStoreID(absenceid, absencename)

            GetFolderFromAbsence = olApp.Session.GetFolderFromID(olEntryID, olStoreID)


        Catch ex As Exception
            GetFolderFromAbsence = Nothing
            HandleExeption(ex)
        Finally
            cad = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Adds and saves an appointment for one absence in the folder configured for its kind. It then
    ''' writes the new item's EntryID and the folder's StoreID back into absInfo, which
    ''' DeleteAbsenceAppointment needs to remove it later. The folder is looked up in the
    ''' declaration, before the Try; if it comes back Nothing, the Items access inside the Try
    ''' throws and the error dialog appears, with absInfo unchanged.
    ''' </summary>
    Friend Sub CreateAbsenceAppointment(ByRef absInfo As clsObjects.AbsenceItemInfo)

        Dim olApp As Outlook.Application = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
        Dim olFolder As Outlook.MAPIFolder = GetFolderFromAbsence(absInfo.absenceid, absInfo.absencename, olApp)
        Dim olAppointment As Outlook.AppointmentItem
        Dim olUProp As Outlook.UserProperty
        Dim strBody As String = "Dieser Termin wurde durch garnovexAbsence angelegt." & vbCrLf &
                                vbCrLf &
                                "This appointment was created by garnovexAbsence."

        Try

            olAppointment = CType(olFolder.Items.Add, Outlook.AppointmentItem)

            'Set start/end date/time
            If absInfo.alldayevent Then
                ' Both branches set the same start and end; only the AllDayEvent flag differs.
                olAppointment.Start = absInfo.startdate
                olAppointment.End = absInfo.enddate
                olAppointment.AllDayEvent = True
            Else
                olAppointment.Start = absInfo.startdate
                olAppointment.End = absInfo.enddate
                olAppointment.AllDayEvent = False
            End If

            'Set subject for calender item
            olAppointment.Subject = absInfo.absencename & " (" & absInfo.personname & ")"

            'Mark as garnovexAbsence
            olAppointment.Mileage = "garnovexAbsenceAppointment"

            'Set PersonInfo
            olUProp = olAppointment.UserProperties.Add("PersonName", Outlook.OlUserPropertyType.olText, False)
            olUProp.Value = absInfo.personname
            olUProp = olAppointment.UserProperties.Add("PersonNumber", Outlook.OlUserPropertyType.olText, False)
            olUProp.Value = absInfo.personnumber

            'Set AbsenceInfo
            olUProp = olAppointment.UserProperties.Add("AbsenceID", Outlook.OlUserPropertyType.olText, False)
            olUProp.Value = absInfo.absenceid
            olUProp = olAppointment.UserProperties.Add("AbsenceName", Outlook.OlUserPropertyType.olText, False)
            olUProp.Value = absInfo.absencename

            'Set the correct appoinment body
            If absInfo.note.Contains(strBody) Then
                ' The footer is appended only when the note does not already contain it, so a note
                ' copied from an earlier appointment ends up with a single footer. Contains throws
                ' for a note of Nothing, which ends in the error dialog.
                olAppointment.Body = absInfo.note
            Else
                olAppointment.Body = absInfo.note & vbCrLf &
                                    vbCrLf &
                                    strBody
            End If

            ' Save runs before EntryID is read below, because Outlook gives a new item its ID when
            ' it is saved.
            olAppointment.Save()
            Application.DoEvents()

            'Set back the infos for the calling sub/function
            absInfo.entryid = olAppointment.EntryID
            absInfo.storeid = olFolder.StoreID

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            olApp = Nothing
            olFolder = Nothing
            olAppointment = Nothing
            olUProp = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Opens the item by EntryID and StoreID, as written back by CreateAbsenceAppointment, and
    ''' deletes it. An item that no longer exists or is not an appointment leads to the error
    ''' dialog.
    ''' </summary>
    Friend Sub DeleteAbsenceAppointment(entryid As String, storeid As String)

        Dim olApp As Outlook.Application
        Dim olAppointment As Outlook.AppointmentItem

        Try

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            olAppointment = CType(olApp.Session.GetItemFromID(entryid, storeid), Outlook.AppointmentItem)

            olAppointment.Delete()

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            olApp = Nothing
            olAppointment = Nothing
        End Try

    End Sub

#End Region

#Region "Error- & Exeption-Handling"

    ''' <summary>
    ''' Reports an exception without extra text, so the custom section is left out of the report.
    ''' </summary>
    Public Sub HandleExeption(exception As Exception)
        HandleExeption(exception, Nothing)
    End Sub

    ''' <summary>
    ''' Builds a plain-text report and shows it modally in frmErrorMessage. The report holds the
    ''' add-in caption and file version, the Windows version with the OS architecture read through
    ''' WMI, Outlook's name, version and bitness, then the exception chain and, if given, the
    ''' trimmed custom text. ShowDialog blocks until the user closes the form.
    ''' </summary>
    Public Sub HandleExeption(exception As Exception, custominfo As String)
        Dim strText As String = String.Empty
        Dim objError As New frmErrorMessage

        'PlugInInfo
        strText &= "-- valroTraInfo --" & vbCrLf
        strText &= strMessagesBoxCaption & " " & GetAssemblyVersion() & vbCrLf & vbCrLf

        'WindowsInfo
        strText &= "-- WindowsInfo --" & vbCrLf
        strText &= Environment.OSVersion.ToString & "  (" & Win32_OperatingSystem.getProperty_Value(Win32_OperatingSystem.PropertyName.OSArchitecture).ToString & ")" & vbCrLf & vbCrLf

        'OfficeInfo
        Dim currOlApp As Outlook.Application = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
        strText &= "-- OfficeInfo --" & vbCrLf
        strText &= currOlApp.Name & " " & currOlApp.Version.ToString & "  (" & GetOutlookBitness() & ")" & vbCrLf & vbCrLf

        'Exeptions
        GetExeptionText(exception, strText)

        'CustomInfo
        If custominfo IsNot Nothing Then
            strText &= vbCrLf & vbCrLf & "-- CustomInfo --" & vbCrLf
            strText &= custominfo.Trim()
        End If

        objError.MessageText = strText
        objError.ShowDialog()

    End Sub

    ''' <summary>
    ''' Appends type, message and stack trace of an exception and recurses into InnerException, with
    ''' a blank line between levels; an exception with one inner exception gives two blocks, outer
    ''' first. text is ByRef and builds up across the recursion. ToStringText writes Nothing for a
    ''' missing message or stack trace, and On Error Resume Next skips a failing line so the rest of
    ''' the report is still written.
    ''' </summary>
    Private Sub GetExeptionText(exception As Exception, ByRef text As String)

        On Error Resume Next

        text &= "-- Exception --" & vbCrLf
        text &= "ExceptionType: " & exception.GetType().ToString().Trim() & vbCrLf
        text &= "ExceptionMessage: " & ToStringText(exception.Message) & vbCrLf
        text &= "StackTrace: " & ToStringText(exception.StackTrace)

        If Not exception.InnerException Is Nothing Then
            text &= vbCrLf & vbCrLf
            GetExeptionText(exception.InnerException, text)
        End If

        Return

    End Sub

#End Region

#Region "Template Management"

    ''' <summary>
    ''' Copies a template from the add-in folder to the local application data folder, removing
    ''' every Template_ from the file name, so Template_Config.xml becomes Config.xml. Both folder
    ''' paths get a trailing backslash if they lack one before the name is appended.
    ''' </summary>
    Friend Function CopyTemplateFile(templatefilename As String) As String
        Dim strTemplatePath As String = Nothing
        Dim strImportPath As String = Nothing

        Try

            strTemplatePath = GetAssemblyPath()
            strImportPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

            If Not strTemplatePath.EndsWith("\") Then strTemplatePath &= "\"
            If Not strImportPath.EndsWith("\") Then strImportPath &= "\"

            strTemplatePath &= templatefilename
            strImportPath &= templatefilename.Replace("Template_", "")

            FileCopy(strTemplatePath, strImportPath)

        Catch ex As Exception
            HandleExeption(ex)
            CopyTemplateFile = Nothing
        Finally
            CopyTemplateFile = strImportPath
        End Try

    End Function

    ''' <summary>
    ''' Returns the full text of garnovexTimeCatcher.sql from the add-in folder, or Nothing after
    ''' the error dialog when the file cannot be read. The inner Finally closes the reader before
    ''' the text reaches the caller.
    ''' </summary>
    Friend Function GetTimeCatcherSqlServerCreationScriptText() As String
        Dim sr As StreamReader
        Dim strPath As String

        Try

            strPath = GetAssemblyPath()
            ' GetAssemblyPath normally ends with a backslash, so the first branch applies. The
            ' second branch covers an empty path and then gives a name relative to the root of the
            ' current drive.
            If strPath.EndsWith("\") Then strPath &= "garnovexTimeCatcher.sql" Else strPath &= "\garnovexTimeCatcher.sql"

            sr = New System.IO.StreamReader(strPath)

            Try
                Return sr.ReadToEnd
            Finally
                sr.Close()
            End Try

        Catch ex As Exception
            HandleExeption(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same as GetTimeCatcherSqlServerCreationScriptText, but for garnovexAbsence.sql.
    ''' </summary>
    Friend Function GetAbsenceSqlServerCreationScriptText() As String
        Dim sr As StreamReader
        Dim strPath As String

        Try

            strPath = GetAssemblyPath()
            If strPath.EndsWith("\") Then strPath &= "garnovexAbsence.sql" Else strPath &= "\garnovexAbsence.sql"

            sr = New System.IO.StreamReader(strPath)

            Try
                Return sr.ReadToEnd
            Finally
                sr.Close()
            End Try

        Catch ex As Exception
            HandleExeption(ex)
            Return Nothing
        End Try

    End Function

#End Region

#Region "Person Functions"

    ''' <summary>
    ''' Returns the trimmed persname group, or String.Empty when the text does not match or the
    ''' regex throws.
    ''' </summary>
    Friend Function GetPersonNameFromValue(PersNameAndPersNumber As String) As String
        Dim rgxPersActions As Regex
        Dim mPersActions As Match

        GetPersonNameFromValue = String.Empty

        Try

            ' Bsp. für gültigen Namen: "garnovexTest Person 1  (2012009)"
            'Beim Zusammenstellen der regex überprüfen:
            'https://regex101.com/
            rgxPersActions = New Regex("(?<persname>^.{1,})(?<sep1>[\s|(]{2})(?<persno>.{0,})(?<sep2>[)]{1})", RegexOptions.IgnoreCase)
            ' persname is greedy, so it runs up to the last pair of characters from [\s|(] that is
            ' followed by the number and a closing parenthesis. For "garnovexTest Person 1
            ' (2012009)", sep1 takes " (" and persname is "garnovexTest Person 1 ", which Trim
            ' turns into "garnovexTest Person 1". The class also accepts a literal '|'. Input
            ' without ")" does not match, and String.Empty is returned.
            mPersActions = rgxPersActions.Match(PersNameAndPersNumber)

            If mPersActions.Success Then
                GetPersonNameFromValue = mPersActions.Groups("persname").ToString.Trim
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            rgxPersActions = Nothing
            mPersActions = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the trimmed persno group of the same pattern. Trim also removes spaces inside the
    ''' parentheses, so Name  ( 2012009 ) gives 2012009.
    ''' </summary>
    Friend Function GetPersonNumberFromValue(PersNameAndPersNumber As String) As String
        Dim rgxPersActions As Regex
        Dim mPersActions As Match

        GetPersonNumberFromValue = String.Empty

        Try

            ' Bsp. für gültigen Namen: "garnovexTest Person 1  (2012009)"
            'Beim Zusammenstellen der regex überprüfen:
            'https://regex101.com/
            rgxPersActions = New Regex("(?<persname>^.{1,})(?<sep1>[\s|(]{2})(?<persno>.{0,})(?<sep2>[)]{1})", RegexOptions.IgnoreCase)
            ' Same pattern as GetPersonNameFromValue; for "garnovexTest Person 1  (2012009)"
            ' persno is "2012009". persno may be empty, so "Name  ()" matches and yields
            ' String.Empty, the same result as a failed match.
            mPersActions = rgxPersActions.Match(PersNameAndPersNumber)

            If mPersActions.Success Then
                GetPersonNumberFromValue = mPersActions.Groups("persno").ToString.Trim
            End If

        Catch ex As Exception
            HandleExeption(ex)
        Finally
            rgxPersActions = Nothing
            mPersActions = Nothing
        End Try

    End Function

#End Region

#Region "Licence-Handling"

    ''' <summary>
    ''' Decides how many persons the absence module may list. The checks run only when no fixed
    ''' trial date is set and IsExpired is true; otherwise 999999 means no limit. With no absence
    ''' licence a notice is shown and 3 is returned. With more persons than licensed a notice is
    ''' shown and the licensed count is returned, e.g. 12 persons against 10 licensed returns 10. A
    ''' licence within its limit returns 999999, and an error returns 3.
    ''' </summary>
    Friend Function GetGarnovexAbsencePersonsByLicense(PersonsInList As Integer) As Integer
        Dim objLiz As clsLizenz

        Try

            'Nur prüfen, wenn kein fester Ablauf der TrialPeriode gesetzt ist
            'und die TrialPeriode abgelaufen ist
            If Not dtmFixedTrialPeriodExpireDate.HasValue And IsExpired() Then

                ' And does not short-circuit, so IsExpired, with its registry and folder lookups,
                ' runs even when a fixed trial date is set.
                objLiz = New clsLizenz(LicenseFile)
                objLiz.Load()

                'Create WaitingDisplay as user info
                If objLiz.garnovexAbsence_IsLicensed = False Then
                    clsWaiting.ShowWaitingInfo_garnovexAbsence_NoValidLicense(3)
                    Return 3
                End If

                If objLiz.garnovexAbsence_IsLicensed And PersonsInList > objLiz.garnovexAbsence_ManagedUser Then
                    clsWaiting.ShowWaitingInfo_garnovexAbsence_ToMuchPersons(objLiz.garnovexAbsence_ManagedUser)
                    'treffen wir ein, wenn mehr Leute, als erlaubt in DB sind
                    Return objLiz.garnovexAbsence_ManagedUser
                End If

                Return 999999

            End If

            Return 999999

        Catch ex As Exception
            HandleExeption(ex)
            Return 3
        Finally
            objLiz = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same gate as GetGarnovexAbsencePersonsByLicense, but every refusal returns 0 instead of a
    ''' cap: no licence, more persons than licensed, or an error. 999999 means no limit.
    ''' </summary>
    Friend Function GetGarnovexTimeCatcherPersonsByLicense(PersonsInDatabase As Integer) As Integer
        Dim objLiz As clsLizenz

        Try

            'Nur prüfen, wenn kein fester Ablauf der TrialPeriode gesetzt ist
            'und die TrialPeriode abgelaufen ist
            If Not dtmFixedTrialPeriodExpireDate.HasValue And IsExpired() Then

                ' The licence file is loaded again on every call; no result of an earlier check is
                ' kept.
                objLiz = New clsLizenz(LicenseFile)
                objLiz.Load()

                'Create WaitingDisplay as user info
                If objLiz.garnovexTimeCatcher_IsLicensed = False Then
                    clsWaiting.ShowWaitingInfo_garnovexTimeCatcher_NoValidLicense()
                    Return 0
                End If

                If objLiz.garnovexTimeCatcher_IsLicensed And PersonsInDatabase > objLiz.garnovexTimeCatcher_ManagedUser Then
                    clsWaiting.ShowWaitingInfo_garnovexTimeCatcher_ToMuchPersons()
                    'treffen wir ein, wenn mehr Leute, als erlaubt in DB sind
                    Return 0
                End If

                Return 999999

            End If

            Return 999999

        Catch ex As Exception
            HandleExeption(ex)
            Return 0
        Finally
            objLiz = Nothing
        End Try

    End Function

#End Region

#Region "AddIn-Handling"

    ''' <summary>
    ''' True when the expression matches anywhere in Value, ignoring case. The match is not
    ''' anchored, so \d+ accepts abc1 unless the expression itself uses ^ and $. An invalid
    ''' expression, or a Value of Nothing, shows the error dialog and returns False.
    ''' </summary>
    Friend Function IsValidRegExValue(Value As String, ExpressionString As String) As Boolean
        Dim rgxPersActions As Regex
        Dim mPersActions As Match

        IsValidRegExValue = False

        Try

            rgxPersActions = New Regex(ExpressionString, RegexOptions.IgnoreCase)
            mPersActions = rgxPersActions.Match(Value)

            IsValidRegExValue = mPersActions.Success

        Catch ex As Exception
            HandleExeption(ex)
            Return False
        Finally
            rgxPersActions = Nothing
            mPersActions = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Treats a module as offline when one of its required files is missing: four files for
    ''' garnovexAbsence and two for garnovexWorkflow. Each file is checked even after one is found
    ''' missing. For an offline module, the TXT0031 text with 1% replaced by the module name is
    ''' shown in an information box before True is returned. Any other module name returns False
    ''' without a check, and an error returns False after the error dialog.
    ''' </summary>
    Friend Function IsOfflineMode(ModulName As String, ByRef objLang As clsLanguages) As Boolean
        Dim blnOfflineMode As Boolean = False
        Dim strMessage As String = Nothing
        Dim fInfo As FileInfo = Nothing

        Try


            'check the existence of importent files
            If ModulName = "garnovexAbsence" Then

                'check for the existence of the AbsenceDesignAndConfig File
                fInfo = New FileInfo(AbsenceDesignAndConfigFile)
                If fInfo.Exists = False Then blnOfflineMode = True

                'check for the existence of the Persons-list
                fInfo = New FileInfo(PersonalListFile)
                If fInfo.Exists = False Then blnOfflineMode = True

                'check for the existence of the Absences-list
                fInfo = New FileInfo(KindsOfAbsenceFile)
                If fInfo.Exists = False Then blnOfflineMode = True

                'check for the existence of the Holiday-list
                fInfo = New FileInfo(HolidayListFile)
                If fInfo.Exists = False Then blnOfflineMode = True

            ElseIf ModulName = "garnovexWorkflow" Then

                'check for the existence of the KindsOfApplication-List-File
                fInfo = New FileInfo(KindsOfApplicationFile)
                If fInfo.Exists = False Then blnOfflineMode = True

                'check for the existence of the Holiday-list
                fInfo = New FileInfo(HolidayListFile)
                If fInfo.Exists = False Then blnOfflineMode = True

            Else

                'Not implemented check for this module...so exit the function
                blnOfflineMode = False
                Exit Try

            End If

            'if modul runs in OfflineMode, show the user an info message
            If blnOfflineMode Then

                strMessage = objLang.General.TXT0031.Replace("1%", ModulName)
                MessageBox.Show(strMessage, strMessagesBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            HandleExeption(ex)
            Return False
        End Try

        Return blnOfflineMode

    End Function

    ''' <summary>
    ''' Starts a send and receive. On Outlook 2007 a command bar control found by a fixed type and
    ''' ID is executed. On every other version Session.SendAndReceive runs with False, which
    ''' suppresses the progress dialog. Errors lead to the error dialog.
    ''' </summary>
    Friend Sub ClickSendButtonByCode()
        Dim olApp As Outlook.Application
        Dim olButton As Microsoft.Office.Core.CommandBarButton

        Try
            'Because timers running parallel to UI-Process, the SendKey function is not usable ever!
            '--> SO, welche Wahl hat man als dann, Code mit "Send&Receive"-Control

            olApp = CType(CType(OBDELIXAddinModule.CurrentInstance, OutlookAddIn).HostApplication, Outlook.Application)
            If GetOutlookVersion() = 2007 Then
                ' FindControl returns Nothing when no matching control exists, and Execute then
                ' throws into the error dialog.
                olButton = CType(olApp.ActiveExplorer.CommandBars.FindControl(Type:=1, Id:=7095), Microsoft.Office.Core.CommandBarButton)
                olButton.Execute()
            Else
                'For Outlook 2010 and higher, CommandButton is deprecated
                olApp.Session.SendAndReceive(False)
                Application.DoEvents()
            End If

        Catch ex As Exception
            HandleExeption(ex)
        End Try

        olButton = Nothing
        olApp = Nothing

    End Sub

    ''' <summary>
    ''' Takes the name for own time entries from the CurrentUserNameOrSource setting. OL gives the
    ''' Outlook session's current user and WIN gives the Windows login name, both compared
    ''' case-sensitively. Any other value is used as the name itself, e.g. a setting of Team Lead
    ''' returns Team Lead. After an error the Outlook user name is returned.
    ''' </summary>
    Friend Function GetNameForOwnTimes() As String

        Dim strName As String
        Dim objOlApp As Outlook.Application = Nothing
        Dim objAddIn As OutlookAddIn

        Try

            objAddIn = TryCast(OBDELIXAddinModule.CurrentInstance, OutlookAddIn)
            objOlApp = CType(objAddIn.HostApplication, Outlook.Application)

            If CurrentUserNameOrSource = "OL" Then
                strName = objOlApp.Session.CurrentUser.Name
            ElseIf CurrentUserNameOrSource = "WIN" Then
                strName = Environment.UserName
            Else
                strName = CurrentUserNameOrSource
            End If

            Return strName

        Catch ex As Exception
            HandleExeption(ex)
            Return objOlApp.Session.CurrentUser.Name
        End Try

    End Function

#End Region

#Region "toString for Values"

    ''' <summary>
    ''' Removes \ / : * ? " &lt; &gt; | and also the underscore, so a/b_c? becomes abc. Nothing
    ''' gives the fixed name Filename, and input made only of removed characters gives an empty
    ''' string.
    ''' </summary>
    Public Function ToValidFileName(value As String) As String
        Try
            If value IsNot Nothing Then
                value = value.Replace("\", "")
                value = value.Replace("/", "")
                value = value.Replace(":", "")
                value = value.Replace("*", "")
                value = value.Replace("?", "")
                value = value.Replace("""", "")
                value = value.Replace("<", "")
                value = value.Replace(">", "")
                value = value.Replace("|", "")
                value = value.Replace("_", "")
                Return value
            End If
            Return "Filename"
        Catch ex As Exception
            HandleExeption(ex)
            Return "Filename"
        End Try
    End Function

    ''' <summary>
    ''' Renders a value as a SQL literal by concatenation. Nothing gives NULL, a DateTime gives a
    ''' quoted yyyy-MM-ddTHH:mm:ss timestamp, and a Boolean gives 1 or 0 without quotes. Anything
    ''' else becomes its ToString in single quotes with each quote doubled, so it's becomes 'it''s'.
    ''' Numbers are quoted too, e.g. 5 gives '5', and DBNull.Value, which is not Nothing, gives ''.
    ''' An error returns NULL after the dialog.
    ''' </summary>
    Public Function ToSqlString(value As Object) As String
        Try
            If value Is Nothing Then

                Return "NULL"

            ElseIf TypeOf (value) Is DateTime AndAlso IsDate(value) Then

                ' The T is not a format specifier and is copied literally between the date and the
                ' time.
                Return "'" & Format(value, "yyyy-MM-ddTHH:mm:ss") & "'"

            ElseIf TypeOf (value) Is Boolean Then

                'für SQL muss False = 0 und True = 1 sein
                Return IIf(CBool(value), "1", "0").ToString

            Else

                Return "'" & value.ToString().Replace("'", "''") & "'"

            End If

        Catch ex As Exception
            HandleExeption(ex)
            Return "NULL"
        End Try
    End Function

    ''' <summary>
    ''' Returns the text Nothing for a null string, so the exception report shows a readable word
    ''' where a message or stack trace is missing.
    ''' </summary>
    Public Function ToStringText(value As String) As String
        Try
            If value Is Nothing Then
                Return "Nothing"
            Else
                Return value.ToString
            End If

        Catch ex As Exception
            HandleExeption(ex)
            Return "Nothing"
        End Try
    End Function

#End Region

End Module
