' Stores the program's per-user settings in the current user's registry hive, with one
' module-level property per value, grouped under the five subkeys named by the constants below.
' Most getters open their subkey with CreateSubKey, read one named value and turn a missing or
' empty entry into a fixed default. Every setter reopens the same subkey and writes the value back
' as text. Booleans are stored as YES or NO and integers as decimal strings, so each value written
' here is a registry string. The properties under _General read through the private GetValue
' overloads at the end, while the other groups repeat that lookup inline. All accessors share the
' one RegKey field and reassign it before use, so properties can be called in any order.
Imports Microsoft.Win32

Module modSettings

    ''' <summary>
    ''' All five paths are relative to HKEY_CURRENT_USER, because only Registry.CurrentUser opens
    ''' them. A value name such as DataStorage or AllowEditConfiguration can sit under two of these
    ''' subkeys and still be two separate settings.
    ''' </summary>
    Private Const _General As String = "Software\GarbeVio\valroTra\General"
    Private Const _garnovexSMS As String = "Software\GarbeVio\valroTra\garnovexSMS"
    Private Const _garnovexAbsence As String = "Software\GarbeVio\valroTra\garnovexAbsence"
    Private Const _garnovexWorkflow As String = "Software\GarbeVio\valroTra\garnovexWorkflow"
    Private Const _garnovexTimeCatcher As String = "Software\GarbeVio\valroTra\garnovexTimeCatcher"

    ''' <summary>
    ''' Shared handle to whichever subkey was opened last. Accessors that touch the registry assign
    ''' it before they read or write, so its earlier target never matters. It is never closed here;
    ''' each CreateSubKey call replaces the reference with a new handle.
    ''' </summary>
    Private RegKey As RegistryKey

#Region "General"

    Friend Property IsFipsEncoded() As Boolean
        Get
            ' Goes through the Boolean GetValue overload. A missing or blank value gives False;
            ' otherwise only text equal to YES after upper-casing gives True. So "yes" reads as
            ' True, while "1" or "true" read as False.
            Return GetValue(_General, "IsFipsEncoded", False)
        End Get
        Set(ByVal value As Boolean)
            ' CreateSubKey creates _General on the first write if it does not exist. The flag is
            ' written as the text YES or NO, which is exactly what the Boolean GetValue overload
            ' compares against when it reads it back.
            RegKey = Registry.CurrentUser.CreateSubKey(_General)
            If value = True Then
                RegKey.SetValue("IsFipsEncoded", "YES")
            Else
                RegKey.SetValue("IsFipsEncoded", "NO")
            End If
        End Set
    End Property

    Friend Property Language As String
        Get
            ' The String overload returns "Deutsch" when the value is missing, empty or only
            ' whitespace. Any other text is returned unchanged; nothing here checks it against a
            ' list of known languages.
            Return GetValue(_General, "Language", "Deutsch")
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_General)

            ' RegistryKey.SetValue throws ArgumentNullException for a Nothing value, so callers
            ' must pass a string. An empty string is stored as written, but the getter then reads
            ' it back as "Deutsch".
            RegKey.SetValue("Language", value)
        End Set
    End Property

    Friend Property LicenseFile As String
        Get
            ' Uses the two-argument overload, so a missing or whitespace-only entry yields Nothing
            ' rather than an empty string. Callers must test for Nothing before treating the
            ' result as a file path.
            Return GetValue(_General, "LicenseFile")
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_General)
            RegKey.SetValue("LicenseFile", value)
        End Set
    End Property

    Friend ReadOnly Property AllowChangeLicenseFile() As Boolean
        Get
            ' There is no setter, so this switch can only be changed outside the program. A
            ' missing or blank entry allows the change (True); any stored text other than YES,
            ' ignoring case, forbids it.
            Return GetValue(_General, "AllowChangeLicenseFile", True)
        End Get
    End Property

    Friend Property HolidayListFile As String
        Get
            ' The first GetValue call decides whether a path is stored. A whitespace-only entry
            ' counts as missing, so it also triggers the template copy and is then overwritten
            ' with the new path.
            If GetValue(_General, "HolidayListFile") Is Nothing Then

                Dim file As String
                ' CopyTemplateFile receives only the template's file name. Whatever path it
                ' returns is written back, so later reads take the Else branch and make no further
                ' copy, as long as that path is non-blank text.
                file = CopyTemplateFile("Template_HolidayList.txt")

                ' Because the path is stored here, the first read of this property also writes to
                ' the registry: a getter that changes state.
                RegKey = Registry.CurrentUser.CreateSubKey(_General)
                RegKey.SetValue("HolidayListFile", file)

                Return file
            Else
                ' Reads the stored text a second time through GetValue rather than reusing the
                ' first result. Nothing in this getter changes the value between the two calls.
                Return GetValue(_General, "HolidayListFile")
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_General)
            ' The path is written without any check that the file exists. A blank value makes the
            ' next read copy the template again and replace it.
            RegKey.SetValue("HolidayListFile", value)
        End Set
    End Property

    Friend Property SaturdayIsWorkDay() As Boolean
        Get
            ' Missing or blank means Saturday is not a work day. Stored text is compared
            ' case-insensitively, so "Yes" also counts as a work day.
            Return GetValue(_General, "SaturdayIsWorkDay", False)
        End Get
        Set(ByVal value As Boolean)
            ' Always writes one of the two strings YES or NO, never an empty value, so after the
            ' first set the default in the getter no longer applies.
            RegKey = Registry.CurrentUser.CreateSubKey(_General)
            If value = True Then
                RegKey.SetValue("SaturdayIsWorkDay", "YES")
            Else
                RegKey.SetValue("SaturdayIsWorkDay", "NO")
            End If
        End Set
    End Property

    Friend Property SundayIsWorkDay() As Boolean
        Get
            ' Same rules as SaturdayIsWorkDay but a separate value: missing or blank gives False,
            ' and YES in any letter case gives True.
            Return GetValue(_General, "SundayIsWorkDay", False)
        End Get
        Set(ByVal value As Boolean)
            ' Writes YES or NO under _General, next to the Saturday flag. The two flags are
            ' independent, so both, either or neither can be set.
            RegKey = Registry.CurrentUser.CreateSubKey(_General)
            If value = True Then
                RegKey.SetValue("SundayIsWorkDay", "YES")
            Else
                RegKey.SetValue("SundayIsWorkDay", "NO")
            End If
        End Set
    End Property

    Friend Property ShowButtonGarnovexSMS As Boolean
        Get
            ' This switch defaults to True, so the button counts as shown until NO or some other
            ' non-YES text is stored.
            Return GetValue(_General, "ShowButtonGarnovexSMS", True)
        End Get
        Set(ByVal value As Boolean)
            ' Writing False stores NO. From then on the getter returns False, because only YES
            ' maps to True.
            RegKey = Registry.CurrentUser.CreateSubKey(_General)
            If value = True Then
                RegKey.SetValue("ShowButtonGarnovexSMS", "YES")
            Else
                RegKey.SetValue("ShowButtonGarnovexSMS", "NO")
            End If
        End Set
    End Property

    Friend Property ShowButtonGarnovexWorkflow As Boolean
        Get
            ' Default True when the value is missing or only whitespace. Text such as "NO" or "0"
            ' reads as False.
            Return GetValue(_General, "ShowButtonGarnovexWorkflow", True)
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_General)
            If value = True Then
                RegKey.SetValue("ShowButtonGarnovexWorkflow", "YES")
            Else
                RegKey.SetValue("ShowButtonGarnovexWorkflow", "NO")
            End If
        End Set
    End Property

    Friend Property ShowButtonGarnovexAbsence As Boolean
        Get
            ' Defaults to True through the Boolean overload. A value holding only spaces is
            ' treated as missing and so also gives True.
            Return GetValue(_General, "ShowButtonGarnovexAbsence", True)
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_General)
            If value = True Then
                RegKey.SetValue("ShowButtonGarnovexAbsence", "YES")
            Else
                RegKey.SetValue("ShowButtonGarnovexAbsence", "NO")
            End If
        End Set
    End Property

    Friend Property ShowButtonGarnovexTimeCatcher As Boolean
        Get
            ' Like the other ShowButton switches under _General: True unless text other than YES,
            ' ignoring case, is stored.
            Return GetValue(_General, "ShowButtonGarnovexTimeCatcher", True)
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_General)
            If value = True Then
                RegKey.SetValue("ShowButtonGarnovexTimeCatcher", "YES")
            Else
                RegKey.SetValue("ShowButtonGarnovexTimeCatcher", "NO")
            End If
        End Set
    End Property

    Friend Property SqlServerConnectionString As String
        Get
            ' For a missing or blank entry the literal default is returned exactly as written;
            ' nothing here fills in any part of it. It names the catalog valroTra_Data and asks
            ' for integrated Windows authentication.
            Return GetValue(_General, "SqlServerConnectionString", "Data Source=<Server>\<Instanz>;Initial Catalog=valroTra_Data;Integrated Security=True")
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_General)
            ' Stored as a plain string value. The text is not parsed or checked, so a malformed
            ' connection string only fails when a caller uses it.
            RegKey.SetValue("SqlServerConnectionString", value)
        End Set
    End Property

#End Region

#Region "General garnovexSMS"

    Friend Property DiallingCode As String
        Get
            ' Looks the value up inline rather than through GetValue. Only Nothing or a
            ' zero-length string falls back to "+49", so a stored single space is returned as " ".
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexSMS)

            If RegKey.GetValue("DiallingCode") Is Nothing OrElse RegKey.GetValue("DiallingCode").ToString.Length = 0 Then
                Return "+49"
            Else
                Return RegKey.GetValue("DiallingCode").ToString
            End If
        End Get
        Set(ByVal value As String)
            ' value must not be Nothing, because StartsWith is called on it first. Only the
            ' leading "00" becomes "+", so "0049" is stored as "+49" and "00500" as "+500". A
            ' value that already starts with "+" is stored as given.
            If value.StartsWith("00") Then value = "+" & value.Substring(2)

            ' The subkey is opened only after the prefix has been rewritten, so what gets stored
            ' is the normalised text.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexSMS)
            RegKey.SetValue("DiallingCode", value)
        End Set
    End Property

    Friend Property Originator As String
        Get
            ' Unlike DiallingCode, this getter tests only for Nothing. An empty string stored here
            ' comes back empty instead of being replaced by the default.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexSMS)

            If RegKey.GetValue("Originator") Is Nothing Then
                Return "GarbeVio"
            Else
                Return RegKey.GetValue("Originator").ToString
            End If
        End Get
        Set(ByVal value As String)
            ' Any string, including an empty one, is stored as is. The getter does not replace an
            ' empty value, so writing "" gives an empty originator on the next read.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexSMS)
            RegKey.SetValue("Originator", value)
        End Set
    End Property

#End Region

#Region "General garnovexWorkflow"

    Friend Property LastApplicantName As String
        Get
            ' Missing and empty both read back as Nothing. Since SetValue rejects Nothing, storing
            ' "" is the way to clear the remembered name.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("LastApplicantName") Is Nothing OrElse RegKey.GetValue("LastApplicantName").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("LastApplicantName").ToString
            End If
        End Get
        Set(ByVal value As String)
            ' Writes under _garnovexWorkflow, the subkey shared by all the remembered "Last…"
            ' entries of this group.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("LastApplicantName", value)
        End Set
    End Property

    Friend Property LastApplicantPersonnelNumber As String
        Get
            ' Held as text, not a number, so leading zeros survive: "00123" is stored and returned
            ' exactly as written.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("LastApplicantPersonnelNumber") Is Nothing OrElse RegKey.GetValue("LastApplicantPersonnelNumber").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("LastApplicantPersonnelNumber").ToString
            End If
        End Get
        Set(ByVal value As String)
            ' No format check happens here. Any pattern rule for personnel numbers is stored
            ' separately in RegExValidationPersonnelNumber and is not applied by this setter.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("LastApplicantPersonnelNumber", value)
        End Set
    End Property

    Friend Property LastKindOfApplicationID As String
        Get
            ' Kept as a string even though it names an ID, so no numeric parse happens and no
            ' parse can fail; "" reads back as Nothing.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("LastKindOfApplicationID") Is Nothing OrElse RegKey.GetValue("LastKindOfApplicationID").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("LastKindOfApplicationID").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("LastKindOfApplicationID", value)
        End Set
    End Property

    Friend Property LastKindOfApplicationText As String
        Get
            ' Stored apart from the ID, so the ID and the text can disagree if only one of them is
            ' written.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("LastKindOfApplicationText") Is Nothing OrElse RegKey.GetValue("LastKindOfApplicationText").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("LastKindOfApplicationText").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("LastKindOfApplicationText", value)
        End Set
    End Property


    Friend Property LastRecipientName As String
        Get
            ' Empty and missing both give Nothing, so callers see the same result whether no
            ' recipient was ever saved or one was cleared with "".
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("LastRecipientName") Is Nothing OrElse RegKey.GetValue("LastRecipientName").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("LastRecipientName").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("LastRecipientName", value)
        End Set
    End Property

    Friend Property LastRecipientEMail As String
        Get
            ' Returned as stored; the address is not checked for form. A single space is returned
            ' as " " because only zero length counts as empty.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("LastRecipientEMail") Is Nothing OrElse RegKey.GetValue("LastRecipientEMail").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("LastRecipientEMail").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("LastRecipientEMail", value)
        End Set
    End Property

    Friend Property LastNextDecider As Boolean
        Get
            ' Inline Boolean read. Only a missing value takes the False branch directly, but an
            ' empty string ends in False as well, because "" is not YES.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("LastNextDecider") Is Nothing Then
                Return False
            Else
                ' ToUpper makes the test case-insensitive, so "Yes", "yes" and "YES" all give
                ' True. Surrounding spaces are not trimmed, so "YES " gives False.
                If RegKey.GetValue("LastNextDecider").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Writes YES or NO, which keeps the stored text within the two forms the getter was
            ' built to compare.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("LastNextDecider", "YES")
            Else
                RegKey.SetValue("LastNextDecider", "NO")
            End If
        End Set
    End Property

    Friend Property LastNextDeciderName As String
        Get
            ' Paired with LastNextDeciderEMail. Each is read and written on its own, so one can be
            ' Nothing while the other holds a value.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("LastNextDeciderName") Is Nothing OrElse RegKey.GetValue("LastNextDeciderName").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("LastNextDeciderName").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("LastNextDeciderName", value)
        End Set
    End Property

    Friend Property LastNextDeciderEMail As String
        Get
            ' Same pattern as LastRecipientEMail: Nothing for missing or zero-length text,
            ' otherwise the stored string unchanged.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("LastNextDeciderEMail") Is Nothing OrElse RegKey.GetValue("LastNextDeciderEMail").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("LastNextDeciderEMail").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("LastNextDeciderEMail", value)
        End Set
    End Property

    'Property für die associated Appointment im Workflow (ObjProcessApl und ObjProcessRcl)
    Friend Property CreateAppointmentInPrivateCalendar As Boolean
        Get
            ' Defaults to False, so without a stored YES the switch stays off.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("CreateAppointmentInPrivateCalendar") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("CreateAppointmentInPrivateCalendar").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The two-string encoding lets the getter tell "never set", which is missing and gives
            ' False, apart from an explicit NO. Both still return False.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("CreateAppointmentInPrivateCalendar", "YES")
            Else
                RegKey.SetValue("CreateAppointmentInPrivateCalendar", "NO")
            End If
        End Set
    End Property

    'Property für die associated Appointment im Workflow (changes the state of appointment)
    Friend Property ChangeAppointmentStateToBusy As Boolean
        Get
            ' Off unless YES is stored. Text such as "TRUE" reads as False because only YES is
            ' compared.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("ChangeAppointmentStateToBusy") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("ChangeAppointmentStateToBusy").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("ChangeAppointmentStateToBusy", "YES")
            Else
                RegKey.SetValue("ChangeAppointmentStateToBusy", "NO")
            End If
        End Set
    End Property

    'Property für die associated Appointment im Workflow (sets the actual status)
    Friend Property BusyStatusForAppointmentInPrivateCalendar As Integer
        Get
            ' IsNumeric guards CInt, so "abc" reads as 0 instead of throwing. A fractional text
            ' passes and CInt rounds it, with halves going to the even neighbour. Text beyond the
            ' Int32 range also passes IsNumeric and makes CInt throw an OverflowException.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If (RegKey.GetValue("BusyStatusForAppointmentInPrivateCalendar") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("BusyStatusForAppointmentInPrivateCalendar")))) Then
                Return 0
            Else
                Return CInt(RegKey.GetValue("BusyStatusForAppointmentInPrivateCalendar"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            ' Stored through ToString as decimal text; 2 becomes "2", which the getter's IsNumeric
            ' test accepts.
            RegKey.SetValue("BusyStatusForAppointmentInPrivateCalendar", value.ToString)
        End Set
    End Property


    'Property für die associated Appointment im Workflow (sets the actual status)
    Friend Property BusyStatusForAppointmentInPublicCalendar As Integer
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Read independently of the private-calendar status, so each can hold its own number.
            ' Both fall back to 0 when the value is missing or not numeric.
            If (RegKey.GetValue("BusyStatusForAppointmentInPublicCalendar") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("BusyStatusForAppointmentInPublicCalendar")))) Then
                Return 0
            Else
                Return CInt(RegKey.GetValue("BusyStatusForAppointmentInPublicCalendar"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            ' Negative numbers are stored as well, for example -1 becomes "-1", and are read back
            ' unchanged because there is no range check.
            RegKey.SetValue("BusyStatusForAppointmentInPublicCalendar", value.ToString)
        End Set
    End Property

    'Removes the appointment from private calendar
    Friend Property RemoveAppointmentFromPrivateCalendar As Boolean
        Get
            ' Off unless YES is stored; a missing value gives False.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("RemoveAppointmentFromPrivateCalendar") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("RemoveAppointmentFromPrivateCalendar").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("RemoveAppointmentFromPrivateCalendar", "YES")
            Else
                RegKey.SetValue("RemoveAppointmentFromPrivateCalendar", "NO")
            End If
        End Set
    End Property

    'Marks the eMails only with an important flag
    Friend Property MarkApplicationEMailAsImportant As Boolean
        Get
            ' A missing value means False. Any letter case of YES means True.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If RegKey.GetValue("MarkApplicationEMailAsImportant") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("MarkApplicationEMailAsImportant").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("MarkApplicationEMailAsImportant", "YES")
            Else
                RegKey.SetValue("MarkApplicationEMailAsImportant", "NO")
            End If
        End Set
    End Property

    Friend Property MarkDecisonEMailAsImportant As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' The registry value name matches the property name character for character. Changing
            ' either one alone would leave the stored setting unread.
            If RegKey.GetValue("MarkDecisonEMailAsImportant") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("MarkDecisonEMailAsImportant").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("MarkDecisonEMailAsImportant", "YES")
            Else
                RegKey.SetValue("MarkDecisonEMailAsImportant", "NO")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0 when missing or not numeric. There is no range check, so a stored "-3" is
    ''' returned as -3.
    ''' </summary>
    Friend Property RememberAfterXDays() As Integer
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If (RegKey.GetValue("RememberAfterXDays") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("RememberAfterXDays")))) Then
                Return 0
            Else
                Return CInt(RegKey.GetValue("RememberAfterXDays"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            ' Written as text, for example 14 becomes "14". An Integer's ToString never yields
            ' text that fails the getter's IsNumeric test.
            RegKey.SetValue("RememberAfterXDays", value.ToString)
        End Set
    End Property

    Friend Property KindsOfApplicationFile As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Unlike HolidayListFile, only Nothing or zero-length text triggers the template copy.
            ' A value made of spaces is returned as the path.
            If RegKey.GetValue("KindsOfApplicationFile") Is Nothing OrElse RegKey.GetValue("KindsOfApplicationFile").ToString.Length = 0 Then
                Dim file As String
                file = CopyTemplateFile("Template_KindsOfApplication.txt")

                ' RegKey is shared module state and is reopened after CopyTemplateFile, so the
                ' path lands under _garnovexWorkflow even if that call repointed the field.
                RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
                RegKey.SetValue("KindsOfApplicationFile", file)

                ' The freshly stored path is returned directly, so the first read and later reads
                ' yield the same text.
                Return file
            Else
                Return RegKey.GetValue("KindsOfApplicationFile").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            ' A path written here replaces the copied template's path. Writing "" makes the next
            ' read copy the template again.
            RegKey.SetValue("KindsOfApplicationFile", value)
        End Set
    End Property

    Friend Property CommenttextTemplate As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' No default text exists. Nothing tells callers that no template is stored, and they
            ' must choose their own fallback.
            If RegKey.GetValue("CommenttextTemplate") Is Nothing OrElse RegKey.GetValue("CommenttextTemplate").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("CommenttextTemplate").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("CommenttextTemplate", value)
        End Set
    End Property

    Friend Property CommenttextTemplateFile As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Unlike KindsOfApplicationFile, no template is copied. A missing value gives Nothing
            ' and nothing is written to the registry.
            If RegKey.GetValue("CommenttextTemplateFile") Is Nothing OrElse RegKey.GetValue("CommenttextTemplateFile").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("CommenttextTemplateFile").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("CommenttextTemplateFile", value)
        End Set
    End Property

    Friend Property AppointmentActionFile As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Returns Nothing when unset, with no file copy or default path, so callers must
            ' handle Nothing before opening anything.
            If RegKey.GetValue("AppointmentActionFile") Is Nothing OrElse RegKey.GetValue("AppointmentActionFile").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("AppointmentActionFile").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("AppointmentActionFile", value)
        End Set
    End Property

    Friend Property EMailActionFile As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Same rule as AppointmentActionFile: Nothing when missing or empty, otherwise the
            ' stored path unchanged.
            If RegKey.GetValue("EMailActionFile") Is Nothing OrElse RegKey.GetValue("EMailActionFile").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("EMailActionFile").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("EMailActionFile", value)
        End Set
    End Property

    Friend Property NoMoreDeciderOnRefusal As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Off by default. Only YES, in any letter case, turns it on.
            If RegKey.GetValue("NoMoreDeciderOnRefusal") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("NoMoreDeciderOnRefusal").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("NoMoreDeciderOnRefusal", "YES")
            Else
                RegKey.SetValue("NoMoreDeciderOnRefusal", "NO")
            End If
        End Set
    End Property

    Friend Property DecidedApplicationFlag() As Integer
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Integer setting with default 0. A stored non-numeric text such as "x" also reads as
            ' 0.
            If (RegKey.GetValue("DecidedApplicationFlag") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("DecidedApplicationFlag")))) Then
                Return 0
            Else
                Return CInt(RegKey.GetValue("DecidedApplicationFlag"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            ' Stored as decimal text. Whatever the number means is decided by its callers; no
            ' range is enforced here.
            RegKey.SetValue("DecidedApplicationFlag", value.ToString)
        End Set
    End Property

    Friend Property AppointmentActionOnApproval As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Defaults to False, unlike the Allow… switches around it, which default to True.
            If RegKey.GetValue("AppointmentActionOnApproval") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("AppointmentActionOnApproval").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("AppointmentActionOnApproval", "YES")
            Else
                RegKey.SetValue("AppointmentActionOnApproval", "NO")
            End If
        End Set
    End Property

    Friend Property AllowChangeStateAppointmentActionOnApproval As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' This switch and the following AllowAddEditDelete and AllowEdit… switches read True
            ' when missing. A fresh profile therefore allows the action until NO or other non-YES
            ' text is stored.
            If RegKey.GetValue("AllowChangeStateAppointmentActionOnApproval") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowChangeStateAppointmentActionOnApproval").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("AllowChangeStateAppointmentActionOnApproval", "YES")
            Else
                RegKey.SetValue("AllowChangeStateAppointmentActionOnApproval", "NO")
            End If
        End Set
    End Property

    Friend Property AllowAddEditDeleteAppointmentAction As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' True when missing. Writing False stores NO, which then reads as False.
            If RegKey.GetValue("AllowAddEditDeleteAppointmentAction") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowAddEditDeleteAppointmentAction").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("AllowAddEditDeleteAppointmentAction", "YES")
            Else
                RegKey.SetValue("AllowAddEditDeleteAppointmentAction", "NO")
            End If
        End Set
    End Property

    Friend Property EMailActionOnApproval As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Off by default; the related Allow… permission switches below default to on.
            If RegKey.GetValue("EMailActionOnApproval") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("EMailActionOnApproval").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("EMailActionOnApproval", "YES")
            Else
                RegKey.SetValue("EMailActionOnApproval", "NO")
            End If
        End Set
    End Property

    Friend Property AllowChangeStateEMailActionOnApproval As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Missing means True. Any text other than YES, ignoring case, means False.
            If RegKey.GetValue("AllowChangeStateEMailActionOnApproval") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowChangeStateEMailActionOnApproval").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("AllowChangeStateEMailActionOnApproval", "YES")
            Else
                RegKey.SetValue("AllowChangeStateEMailActionOnApproval", "NO")
            End If
        End Set
    End Property

    Friend Property AllowAddEditDeleteEMailAction As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Same default and parsing as AllowAddEditDeleteAppointmentAction, but stored under
            ' its own value name.
            If RegKey.GetValue("AllowAddEditDeleteEMailAction") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowAddEditDeleteEMailAction").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("AllowAddEditDeleteEMailAction", "YES")
            Else
                RegKey.SetValue("AllowAddEditDeleteEMailAction", "NO")
            End If
        End Set
    End Property

    Friend Property AllowEditApplicantConfiguration As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Defaults to True. An empty stored string reads as False here, because only a missing
            ' value takes the default branch.
            If RegKey.GetValue("AllowEditApplicantConfiguration") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowEditApplicantConfiguration").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("AllowEditApplicantConfiguration", "YES")
            Else
                RegKey.SetValue("AllowEditApplicantConfiguration", "NO")
            End If
        End Set
    End Property

    Friend Property AllowEditDeciderConfiguration As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' True unless a value other than YES, ignoring case, has been stored.
            If RegKey.GetValue("AllowEditDeciderConfiguration") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowEditDeciderConfiguration").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("AllowEditDeciderConfiguration", "YES")
            Else
                RegKey.SetValue("AllowEditDeciderConfiguration", "NO")
            End If
        End Set
    End Property

    Friend Property AllowEditNextDecider As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Missing gives True; "no" or any other non-YES text gives False.
            If RegKey.GetValue("AllowEditNextDecider") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowEditNextDecider").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("AllowEditNextDecider", "YES")
            Else
                RegKey.SetValue("AllowEditNextDecider", "NO")
            End If
        End Set
    End Property

    Friend Property AllowEditApplicantNameAndPersonnelNumber As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Defaults to True. Its setter writes YES or NO like the other switches in this group.
            If RegKey.GetValue("AllowEditApplicantNameAndPersonnelNumber") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowEditApplicantNameAndPersonnelNumber").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("AllowEditApplicantNameAndPersonnelNumber", "YES")
            Else
                RegKey.SetValue("AllowEditApplicantNameAndPersonnelNumber", "NO")
            End If
        End Set
    End Property

    Friend Property AllowEditApplicantNameByDialogOnly As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' The test is reversed compared with the other switches: a missing value reads False,
            ' but any stored text other than NO, ignoring case, reads True. So "" or "maybe" gives
            ' True, and "no" gives False.
            If RegKey.GetValue("AllowEditApplicantNameByDialogOnly") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("AllowEditApplicantNameByDialogOnly").ToString.ToUpper = "NO" Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            ' Because the setter writes only YES or NO, values stored by the program read back as
            ' expected despite the reversed test in the getter.
            If value = True Then
                RegKey.SetValue("AllowEditApplicantNameByDialogOnly", "YES")
            Else
                RegKey.SetValue("AllowEditApplicantNameByDialogOnly", "NO")
            End If
        End Set
    End Property

    Friend Property AllowEditRecipient As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Missing gives True; any non-YES text gives False.
            If RegKey.GetValue("AllowEditRecipient") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowEditRecipient").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("AllowEditRecipient", "YES")
            Else
                RegKey.SetValue("AllowEditRecipient", "NO")
            End If
        End Set
    End Property

    Friend Property RegExValidationPersonnelNumber As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Returned as raw pattern text. It is not compiled or tested here, and Nothing means
            ' no pattern is set.
            If RegKey.GetValue("RegExValidationPersonnelNumber") Is Nothing OrElse RegKey.GetValue("RegExValidationPersonnelNumber").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("RegExValidationPersonnelNumber").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("RegExValidationPersonnelNumber", value)
        End Set
    End Property

    Friend Property RegExValidationPersonnelNumberErrorText As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            If _
                RegKey.GetValue("RegExValidationPersonnelNumberErrorText") Is Nothing _
                OrElse RegKey.GetValue("RegExValidationPersonnelNumberErrorText").ToString.Length = 0 _
            Then
                ' Nothing when unset, which lets callers tell a missing message apart from a
                ' configured one.
                Return Nothing
            Else
                Return RegKey.GetValue("RegExValidationPersonnelNumberErrorText").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            ' The message is stored independently of the pattern, so it can be set without any
            ' pattern being present.
            RegKey.SetValue("RegExValidationPersonnelNumberErrorText", value)
        End Set
    End Property

    Friend Property EMailNoteApplication As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Plain text with no default; zero-length and missing both give Nothing.
            If RegKey.GetValue("EMailNoteApplication") Is Nothing OrElse RegKey.GetValue("EMailNoteApplication").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("EMailNoteApplication").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("EMailNoteApplication", value)
        End Set
    End Property

    Friend Property EMailNoteDecision As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Kept separate from EMailNoteApplication, so the two notes can differ or be unset
            ' independently.
            If RegKey.GetValue("EMailNoteDecision") Is Nothing OrElse RegKey.GetValue("EMailNoteDecision").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("EMailNoteDecision").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            RegKey.SetValue("EMailNoteDecision", value)
        End Set
    End Property

    Friend Property ShowLastKindOfApplication As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)

            ' Defaults to True, so the last kind of application is shown until this switch is
            ' turned off.
            If RegKey.GetValue("ShowLastKindOfApplication") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("ShowLastKindOfApplication").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexWorkflow)
            If value = True Then
                RegKey.SetValue("ShowLastKindOfApplication", "YES")
            Else
                RegKey.SetValue("ShowLastKindOfApplication", "NO")
            End If
        End Set
    End Property

#End Region

#Region "garnovexAbsence"

    Friend Property DataStorage_garnovexAbsence As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Only the exact, case-sensitive strings OL and SQL pass. "sql" or "Sql" reads as
            ' "OL", as does a missing or empty value.
            If RegKey.GetValue("DataStorage") Is Nothing OrElse RegKey.GetValue("DataStorage").ToString.Length = 0 Then
                Return "OL"
            Else
                If RegKey.GetValue("DataStorage").ToString = "OL" OrElse RegKey.GetValue("DataStorage").ToString = "SQL" Then
                    Return RegKey.GetValue("DataStorage").ToString
                Else
                    Return "OL"
                End If
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            ' Written unchecked. Text other than OL or SQL is stored but reads back as "OL".
            RegKey.SetValue("DataStorage", value)
        End Set
    End Property

    Friend Property LastView_garnovexAbsence As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Missing or empty gives "Calendar". Any other stored text is returned as is, without
            ' checking it against known views.
            If RegKey.GetValue("LastView") Is Nothing OrElse RegKey.GetValue("LastView").ToString.Length = 0 Then
                Return "Calendar"
            Else
                Return RegKey.GetValue("LastView").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("LastView", value)
        End Set
    End Property

    Friend Property ShowPersonalByType() As Integer
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Defaults to 0 when the value is missing or not numeric, for example "" or "none".
            If (RegKey.GetValue("ShowPersonalByType") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("ShowPersonalByType")))) Then
                Return 0
            Else
                Return CInt(RegKey.GetValue("ShowPersonalByType"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            ' Stored as decimal text, for example 3 becomes "3".
            RegKey.SetValue("ShowPersonalByType", value.ToString)
        End Set
    End Property

    Friend Property ShowPersonalBySection As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Missing or zero-length gives Nothing, meaning no section is chosen.
            If RegKey.GetValue("ShowPersonalBySection") Is Nothing OrElse RegKey.GetValue("ShowPersonalBySection").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("ShowPersonalBySection").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            ' value must not be Nothing, because ToString is called on it before SetValue. "" is
            ' allowed and reads back as Nothing.
            RegKey.SetValue("ShowPersonalBySection", value.ToString)
        End Set
    End Property

    Friend Property ShowPersonalByNameOnly As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Its result drives AllowShowFilter. Nothing here makes that property return True.
            If RegKey.GetValue("ShowPersonalByNameOnly") Is Nothing OrElse RegKey.GetValue("ShowPersonalByNameOnly").ToString.Length = 0 Then
                Return Nothing
            Else
                Return RegKey.GetValue("ShowPersonalByNameOnly").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            ' The same Nothing precondition applies because of the ToString call. Storing ""
            ' clears the name and makes AllowShowFilter True again.
            RegKey.SetValue("ShowPersonalByNameOnly", value.ToString)
        End Set
    End Property

    Friend Property PersonalListFile As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            If RegKey.GetValue("PersonalListFile") Is Nothing OrElse RegKey.GetValue("PersonalListFile").ToString.Length = 0 Then
                Dim file As String
                ' Same first-read behaviour as KindsOfApplicationFile, with an XML template. The
                ' returned path is stored, so the copy happens only while no path is kept.
                file = CopyTemplateFile("Template_garnovexAbsence_PersonalList.xml")


                ' RegKey is reopened after the call so the write goes to _garnovexAbsence
                ' regardless of what the shared field points at now.
                RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
                RegKey.SetValue("PersonalListFile", file)

                Return file
            Else
                Return RegKey.GetValue("PersonalListFile").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("PersonalListFile", value)
        End Set
    End Property

    Friend Property PersonalAccountsDataPath As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' The default is the LocalApplicationData folder itself. It is computed on each read
            ' and never written, so it follows the environment until a path is stored.
            If RegKey.GetValue("PersonalAccountsDataPath") Is Nothing OrElse RegKey.GetValue("PersonalAccountsDataPath").ToString.Length = 0 Then
                Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            Else
                Return RegKey.GetValue("PersonalAccountsDataPath").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("PersonalAccountsDataPath", value)
        End Set
    End Property

    Friend Property PersonalAccountsDataFile As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            If RegKey.GetValue("PersonalAccountsDataFile") Is Nothing OrElse RegKey.GetValue("PersonalAccountsDataFile").ToString.Length = 0 Then
                ' Built by concatenating the LocalApplicationData folder, a backslash and the
                ' fixed file name. Unlike PersonalAccountsDataPath, this default is written back,
                ' which fixes it for later reads.
                Dim file As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\garnovexAbsence_PersonalAccountsData_Current.xml"

                ' No call sits between the read above and this write, so reopening here leaves
                ' RegKey on the same subkey.
                RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
                RegKey.SetValue("PersonalAccountsDataFile", file)

                Return file
            Else
                Return RegKey.GetValue("PersonalAccountsDataFile").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("PersonalAccountsDataFile", value)
        End Set
    End Property

    Friend Property AbsenceDesignAndConfigFile As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            If RegKey.GetValue("AbsenceDesignAndConfigFile") Is Nothing OrElse RegKey.GetValue("AbsenceDesignAndConfigFile").ToString.Length = 0 Then
                Dim file As String
                ' Copied from an XML template on the first read that finds no path. Later reads
                ' return the stored path.
                file = CopyTemplateFile("Template_garnovexAbsence_AbsenceDesignAndConfig.xml")

                ' RegKey is reopened after CopyTemplateFile, which keeps the write under
                ' _garnovexAbsence.
                RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
                RegKey.SetValue("AbsenceDesignAndConfigFile", file)

                Return file
            Else
                Return RegKey.GetValue("AbsenceDesignAndConfigFile").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("AbsenceDesignAndConfigFile", value)
        End Set
    End Property

    Friend Property KindsOfAbsenceFile As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            If RegKey.GetValue("KindsOfAbsenceFile") Is Nothing OrElse RegKey.GetValue("KindsOfAbsenceFile").ToString.Length = 0 Then

                Dim file As String
                ' A different value and template from KindsOfApplicationFile under
                ' _garnovexWorkflow, so the two lists live in separate files.
                file = CopyTemplateFile("Template_KindsOfAbsence.txt")

                ' RegKey is reopened after CopyTemplateFile, which keeps the write under
                ' _garnovexAbsence.
                RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
                RegKey.SetValue("KindsOfAbsenceFile", file)

                Return file
            Else
                Return RegKey.GetValue("KindsOfAbsenceFile").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("KindsOfAbsenceFile", value)
        End Set
    End Property

    Friend Property CorrectionDataFile As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            If RegKey.GetValue("CorrectionDataFile") Is Nothing OrElse RegKey.GetValue("CorrectionDataFile").ToString.Length = 0 Then
                ' Same scheme as PersonalAccountsDataFile: a path under LocalApplicationData,
                ' stored on first read and returned unchanged afterwards.
                Dim file As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\garnovexAbsence_CorrectionData.xml"

                RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
                RegKey.SetValue("CorrectionDataFile", file)

                Return file
            Else
                Return RegKey.GetValue("CorrectionDataFile").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("CorrectionDataFile", value)
        End Set
    End Property

    Friend Property UseGarnovexWorkflowFile As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Off unless YES is stored.
            If RegKey.GetValue("UseGarnovexWorkflowFile") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("UseGarnovexWorkflowFile").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("UseGarnovexWorkflowFile", "YES")
            Else
                RegKey.SetValue("UseGarnovexWorkflowFile", "NO")
            End If
        End Set
    End Property

    Friend Property CalcUntilEndOfYear As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Unlike most switches in this group, this one defaults to True.
            If RegKey.GetValue("CalcUntilEndOfYear") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("CalcUntilEndOfYear").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("CalcUntilEndOfYear", "YES")
            Else
                RegKey.SetValue("CalcUntilEndOfYear", "NO")
            End If
        End Set
    End Property

    Friend Property ShowAndProcessGarnovexWorkflowAppointments As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Defaults to False, so the appointments are not shown or processed until this switch
            ' is turned on.
            If RegKey.GetValue("ShowAndProcessGarnovexWorkflowAppointments") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("ShowAndProcessGarnovexWorkflowAppointments").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("ShowAndProcessGarnovexWorkflowAppointments", "YES")
            Else
                RegKey.SetValue("ShowAndProcessGarnovexWorkflowAppointments", "NO")
            End If
        End Set
    End Property

    Friend Property ShowFilterOnStart As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Missing means False, so the filter is hidden at start by default.
            If RegKey.GetValue("ShowFilterOnStart") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("ShowFilterOnStart").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("ShowFilterOnStart", "YES")
            Else
                RegKey.SetValue("ShowFilterOnStart", "NO")
            End If
        End Set
    End Property

    Friend Property ShowManagementOnStart As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Missing means False; YES in any letter case means True.
            If RegKey.GetValue("ShowManagementOnStart") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("ShowManagementOnStart").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("ShowManagementOnStart", "YES")
            Else
                RegKey.SetValue("ShowManagementOnStart", "NO")
            End If
        End Set
    End Property

    Friend Property ShowCreateAnonymusAppointment As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Controls whether the option is offered. CreateAnonymusAppointment below keeps the
            ' choice itself under a separate value.
            If RegKey.GetValue("ShowCreateAnonymusAppointment") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("ShowCreateAnonymusAppointment").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("ShowCreateAnonymusAppointment", "YES")
            Else
                RegKey.SetValue("ShowCreateAnonymusAppointment", "NO")
            End If
        End Set
    End Property

    Friend Property CreateAnonymusAppointment As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Independent of ShowCreateAnonymusAppointment; both default to False and are stored
            ' under their own value names.
            If RegKey.GetValue("CreateAnonymusAppointment") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("CreateAnonymusAppointment").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("CreateAnonymusAppointment", "YES")
            Else
                RegKey.SetValue("CreateAnonymusAppointment", "NO")
            End If
        End Set
    End Property


    Friend Property OnStartViewDaysBeforeToday() As Integer
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Defaults to 7 when missing or not numeric. A stored "0" is numeric and returns 0,
            ' not 7.
            If (RegKey.GetValue("OnStartViewDaysBeforeToday") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("OnStartViewDaysBeforeToday")))) Then
                Return 7
            Else
                Return CInt(RegKey.GetValue("OnStartViewDaysBeforeToday"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("OnStartViewDaysBeforeToday", value.ToString)
        End Set
    End Property

    Friend Property OnStartViewPersons() As Integer
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Defaults to 10; a stored numeric value is used as is, including 0 or negative
            ' numbers.
            If (RegKey.GetValue("OnStartViewPersons") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("OnStartViewPersons")))) Then
                Return 10
            Else
                Return CInt(RegKey.GetValue("OnStartViewPersons"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("OnStartViewPersons", value.ToString)
        End Set
    End Property

    Friend Property DaysToScroll() As Integer
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Defaults to 14 days. A fractional stored value such as 7.5 passes IsNumeric and CInt
            ' rounds it to 8.
            If (RegKey.GetValue("DaysToScroll") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("DaysToScroll")))) Then
                Return 14
            Else
                Return CInt(RegKey.GetValue("DaysToScroll"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("DaysToScroll", value.ToString)
        End Set
    End Property

    Friend Property SplitterPosition_Calendar2Personal() As Integer
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Defaults to 120. There is no range check, so a stored "-50" or a value wider than
            ' the form is returned unchanged.
            If (RegKey.GetValue("SplitterPosition_Calendar2Personal") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("SplitterPosition_Calendar2Personal")))) Then
                Return 120
            Else
                Return CInt(RegKey.GetValue("SplitterPosition_Calendar2Personal"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("SplitterPosition_Calendar2Personal", value.ToString)
        End Set
    End Property

    Friend Property SplitterPosition_Personal2Section() As Integer
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Defaults to 300. Each splitter position is stored under its own value name.
            If (RegKey.GetValue("SplitterPosition_Personal2Section") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("SplitterPosition_Personal2Section")))) Then
                Return 300
            Else
                Return CInt(RegKey.GetValue("SplitterPosition_Personal2Section"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("SplitterPosition_Personal2Section", value.ToString)
        End Set
    End Property

    Friend Property SplitterPosition_Management2Calendar() As Integer
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Defaults to 180. Values are written back as decimal text by the setter.
            If (RegKey.GetValue("SplitterPosition_Management2Calendar") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("SplitterPosition_Management2Calendar")))) Then
                Return 180
            Else
                Return CInt(RegKey.GetValue("SplitterPosition_Management2Calendar"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            RegKey.SetValue("SplitterPosition_Management2Calendar", value.ToString)
        End Set
    End Property

    Friend Property AllowEditConfiguration As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Default True when missing. The same value name under _garnovexTimeCatcher is a
            ' separate setting.
            If RegKey.GetValue("AllowEditConfiguration") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowEditConfiguration").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("AllowEditConfiguration", "YES")
            Else
                RegKey.SetValue("AllowEditConfiguration", "NO")
            End If
        End Set
    End Property

    Friend Property AllowShowStatistic As Boolean
        Get
            ' Defaults to True, so statistics are shown unless a non-YES value is stored.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            If RegKey.GetValue("AllowShowStatistic") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowShowStatistic").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("AllowShowStatistic", "YES")
            Else
                RegKey.SetValue("AllowShowStatistic", "NO")
            End If
        End Set
    End Property

    Friend ReadOnly Property AllowShowFilter As Boolean
        Get
            ' Derived, not stored: True while ShowPersonalByNameOnly is Nothing or empty. That
            ' getter already turns empty into Nothing, so a stored name such as "X" gives False.
            ' Reading this also leaves RegKey on _garnovexAbsence.
            If String.IsNullOrEmpty(ShowPersonalByNameOnly) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Friend Property AllowExportAndPrint As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Missing means allowed (True); any non-YES text means not allowed.
            If RegKey.GetValue("AllowExportAndPrint") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowExportAndPrint").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("AllowExportAndPrint", "YES")
            Else
                RegKey.SetValue("AllowExportAndPrint", "NO")
            End If
        End Set
    End Property

    Friend Property AllowCreateNewAbsence As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Defaults to True, like the other Allow… switches of this group.
            If RegKey.GetValue("AllowCreateNewAbsence") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowCreateNewAbsence").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("AllowCreateNewAbsence", "YES")
            Else
                RegKey.SetValue("AllowCreateNewAbsence", "NO")
            End If
        End Set
    End Property

    Friend Property AllowEditAbsence As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' True when missing. Writing False stores NO, which reads back as False.
            If RegKey.GetValue("AllowEditAbsence") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowEditAbsence").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("AllowEditAbsence", "YES")
            Else
                RegKey.SetValue("AllowEditAbsence", "NO")
            End If
        End Set
    End Property

    Friend Property AllowFinalizeStatistic As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Defaults to True; only a missing value takes the default.
            If RegKey.GetValue("AllowFinalizeStatistic") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowFinalizeStatistic").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("AllowFinalizeStatistic", "YES")
            Else
                RegKey.SetValue("AllowFinalizeStatistic", "NO")
            End If
        End Set
    End Property

    Friend Property AllowDeleteAccounts As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Defaults to True. A stored empty string reads as False, because "" is not YES.
            If RegKey.GetValue("AllowDeleteAccounts") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowDeleteAccounts").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("AllowDeleteAccounts", "YES")
            Else
                RegKey.SetValue("AllowDeleteAccounts", "NO")
            End If
        End Set
    End Property

    Friend Property AllowNewDeleteEditCorrection As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)

            ' Missing gives True; "No" or any other non-YES text gives False.
            If RegKey.GetValue("AllowNewDeleteEditCorrection") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowNewDeleteEditCorrection").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexAbsence)
            If value = True Then
                RegKey.SetValue("AllowNewDeleteEditCorrection", "YES")
            Else
                RegKey.SetValue("AllowNewDeleteEditCorrection", "NO")
            End If
        End Set
    End Property


#End Region

#Region "garnovexTimeCatcher"

    Friend Property DataStorage_garnovexTimeCatcher As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Default is "XML" here, whereas the garnovexAbsence DataStorage defaults to "OL". The
            ' accepted strings, XML and SQL, are compared case-sensitively.
            If RegKey.GetValue("DataStorage") Is Nothing OrElse RegKey.GetValue("DataStorage").ToString.Length = 0 Then
                Return "XML"
            Else
                If RegKey.GetValue("DataStorage").ToString = "XML" OrElse RegKey.GetValue("DataStorage").ToString = "SQL" Then
                    Return RegKey.GetValue("DataStorage").ToString
                Else
                    Return "XML"
                End If
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            ' The value is written unchecked, so any text other than XML or SQL reads back as
            ' "XML". The name DataStorage is shared with garnovexAbsence and kept apart only by the
            ' subkey.
            RegKey.SetValue("DataStorage", value)
        End Set
    End Property

    Friend Property XmlDataFile As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' The default path is computed on each read and not written back, unlike
            ' PersonalAccountsDataFile, so it follows LocalApplicationData until a path is stored.
            If RegKey.GetValue("XmlDataFile") Is Nothing OrElse RegKey.GetValue("XmlDataFile").ToString.Length = 0 Then
                Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\garnovexTimeCatcherData.xml"
            Else
                Return RegKey.GetValue("XmlDataFile").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            RegKey.SetValue("XmlDataFile", value)
        End Set
    End Property

    Friend Property StatisticReportExportPath As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Falls back to the LocalApplicationData folder when missing or empty; the default is
            ' not stored.
            If RegKey.GetValue("StatisticReportExportPath") Is Nothing OrElse RegKey.GetValue("StatisticReportExportPath").ToString.Length = 0 Then
                Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            Else
                Return RegKey.GetValue("StatisticReportExportPath").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            RegKey.SetValue("StatisticReportExportPath", value)
        End Set
    End Property

    Friend Property StatisticReportLayoutPath As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Has the same default folder as the export path, but is kept under its own value so
            ' the two can diverge.
            If RegKey.GetValue("StatisticReportLayoutPath") Is Nothing OrElse RegKey.GetValue("StatisticReportLayoutPath").ToString.Length = 0 Then
                Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            Else
                Return RegKey.GetValue("StatisticReportLayoutPath").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            RegKey.SetValue("StatisticReportLayoutPath", value)
        End Set
    End Property

#Region "Resources and Descriptions"

    Friend Property Resource1_Name As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' The default label is bilingual text. Any non-empty stored text replaces it entirely.
            If RegKey.GetValue("Resource1_Name") Is Nothing OrElse RegKey.GetValue("Resource1_Name").ToString.Length = 0 Then
                Return "Mitarbeiter / employee"
            Else
                Return RegKey.GetValue("Resource1_Name").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            RegKey.SetValue("Resource1_Name", value)
        End Set
    End Property

    Friend Property Resource2_1_Name As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Missing or zero-length gives the default label; a single space is kept as the name.
            If RegKey.GetValue("Resource2_1_Name") Is Nothing OrElse RegKey.GetValue("Resource2_1_Name").ToString.Length = 0 Then
                Return "Projekt / project"
            Else
                Return RegKey.GetValue("Resource2_1_Name").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            RegKey.SetValue("Resource2_1_Name", value)
        End Set
    End Property

    Friend Property Resource2_2_Name As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Separate from Resource2_1_Name, with its own default label ending in 2.
            If RegKey.GetValue("Resource2_2_Name") Is Nothing OrElse RegKey.GetValue("Resource2_2_Name").ToString.Length = 0 Then
                Return "Projekt 2 / project 2"
            Else
                Return RegKey.GetValue("Resource2_2_Name").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            RegKey.SetValue("Resource2_2_Name", value)
        End Set
    End Property

    Friend Property Resource3_1_Name As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Default bilingual label, used whenever the stored value is missing or empty.
            If RegKey.GetValue("Resource3_1_Name") Is Nothing OrElse RegKey.GetValue("Resource3_1_Name").ToString.Length = 0 Then
                Return "Kostenstelle / cost center"
            Else
                Return RegKey.GetValue("Resource3_1_Name").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            RegKey.SetValue("Resource3_1_Name", value)
        End Set
    End Property

    Friend Property Resource3_2_Name As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Pairs with Resource3_1_Name; each label is stored and defaulted independently.
            If RegKey.GetValue("Resource3_2_Name") Is Nothing OrElse RegKey.GetValue("Resource3_2_Name").ToString.Length = 0 Then
                Return "Kostenstelle 2 / cost center 2"
            Else
                Return RegKey.GetValue("Resource3_2_Name").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            RegKey.SetValue("Resource3_2_Name", value)
        End Set
    End Property

    Friend Property Description1_Name As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Default label for the first description field, replaced by any non-empty stored
            ' text.
            If RegKey.GetValue("Description1_Name") Is Nothing OrElse RegKey.GetValue("Description1_Name").ToString.Length = 0 Then
                Return "Arbeit / activity"
            Else
                Return RegKey.GetValue("Description1_Name").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            RegKey.SetValue("Description1_Name", value)
        End Set
    End Property

    Friend Property Description2_Name As String
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' The second description label, with its own default and its own value name.
            If RegKey.GetValue("Description2_Name") Is Nothing OrElse RegKey.GetValue("Description2_Name").ToString.Length = 0 Then
                Return "Arbeit 2 / activity 2"
            Else
                Return RegKey.GetValue("Description2_Name").ToString
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            RegKey.SetValue("Description2_Name", value)
        End Set
    End Property

    Friend Property Resource1_IsActive As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            RegKey.SetValue("Resource1_IsActive", "YES")
        End Set
    End Property

    Friend Property Resource2_1_IsActive As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Active by default; only a stored non-YES value deactivates it.
            If RegKey.GetValue("Resource2_1_IsActive") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("Resource2_1_IsActive").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("Resource2_1_IsActive", "YES")
            Else
                RegKey.SetValue("Resource2_1_IsActive", "NO")
            End If
        End Set
    End Property

    Friend Property Resource2_2_IsActive As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Missing gives True; any text other than YES, ignoring case, gives False.
            If RegKey.GetValue("Resource2_2_IsActive") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("Resource2_2_IsActive").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("Resource2_2_IsActive", "YES")
            Else
                RegKey.SetValue("Resource2_2_IsActive", "NO")
            End If
        End Set
    End Property

    Friend Property Resource3_1_IsActive As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Defaults to True, matching the other IsActive switches that read the registry.
            If RegKey.GetValue("Resource3_1_IsActive") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("Resource3_1_IsActive").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("Resource3_1_IsActive", "YES")
            Else
                RegKey.SetValue("Resource3_1_IsActive", "NO")
            End If
        End Set
    End Property

    Friend Property Resource3_2_IsActive As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' True when missing. Writing False stores NO, which reads back as False.
            If RegKey.GetValue("Resource3_2_IsActive") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("Resource3_2_IsActive").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("Resource3_2_IsActive", "YES")
            Else
                RegKey.SetValue("Resource3_2_IsActive", "NO")
            End If
        End Set
    End Property

    Friend Property Description1_IsActive As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Defaults to True; a stored empty string reads as False.
            If RegKey.GetValue("Description1_IsActive") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("Description1_IsActive").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("Description1_IsActive", "YES")
            Else
                RegKey.SetValue("Description1_IsActive", "NO")
            End If
        End Set
    End Property

    Friend Property Description2_IsActive As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Same parsing as Description1_IsActive, under its own value name.
            If RegKey.GetValue("Description2_IsActive") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("Description2_IsActive").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("Description2_IsActive", "YES")
            Else
                RegKey.SetValue("Description2_IsActive", "NO")
            End If
        End Set
    End Property


#End Region

    Friend Property ShowOthersTimesAlso As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Defaults to True, so others' times are shown unless turned off.
            If RegKey.GetValue("ShowOthersTimesAlso") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("ShowOthersTimesAlso").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("ShowOthersTimesAlso", "YES")
            Else
                RegKey.SetValue("ShowOthersTimesAlso", "NO")
            End If
        End Set
    End Property

    Friend Property EditOthersTimesAlso As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Defaults to True and is stored separately from ShowOthersTimesAlso, so editing can
            ' be allowed or denied on its own.
            If RegKey.GetValue("EditOthersTimesAlso") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("EditOthersTimesAlso").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("EditOthersTimesAlso", "YES")
            Else
                RegKey.SetValue("EditOthersTimesAlso", "NO")
            End If
        End Set
    End Property

    Friend Property AutoSave As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Off by default; only YES, in any letter case, turns it on.
            If RegKey.GetValue("AutoSave") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("AutoSave").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("AutoSave", "YES")
            Else
                RegKey.SetValue("AutoSave", "NO")
            End If
        End Set
    End Property

    Friend Property CopyWithNextTime As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Defaults to True; any stored non-YES text gives False.
            If RegKey.GetValue("CopyWithNextTime") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("CopyWithNextTime").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("CopyWithNextTime", "YES")
            Else
                RegKey.SetValue("CopyWithNextTime", "NO")
            End If
        End Set
    End Property

    Friend Property ShowLastTimes() As Integer
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Defaults to 20 when missing or not numeric. A stored "5" returns 5.
            If (RegKey.GetValue("ShowLastTimes") Is Nothing) OrElse (Not (IsNumeric(RegKey.GetValue("ShowLastTimes")))) Then
                Return 20
            Else
                Return CInt(RegKey.GetValue("ShowLastTimes"))
            End If
        End Get
        Set(ByVal value As Integer)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            ' Stored as decimal text, which the getter's IsNumeric test accepts.
            RegKey.SetValue("ShowLastTimes", value.ToString)
        End Set
    End Property

    Friend Property OwnResourcesOnly() As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Defaults to False, the same as BoundResource2Only and BoundResource3Only.
            If RegKey.GetValue("OwnResourcesOnly") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("OwnResourcesOnly").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("OwnResourcesOnly", "YES")
            Else
                RegKey.SetValue("OwnResourcesOnly", "NO")
            End If
        End Set
    End Property

    Friend Property BoundResource2Only() As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Off unless YES is stored. It is independent of OwnResourcesOnly.
            If RegKey.GetValue("BoundResource2Only") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("BoundResource2Only").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("BoundResource2Only", "YES")
            Else
                RegKey.SetValue("BoundResource2Only", "NO")
            End If
        End Set
    End Property

    Friend Property BoundResource3Only() As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' Same parsing and default as BoundResource2Only, stored under its own value name.
            If RegKey.GetValue("BoundResource3Only") Is Nothing Then
                Return False
            Else
                If RegKey.GetValue("BoundResource3Only").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("BoundResource3Only", "YES")
            Else
                RegKey.SetValue("BoundResource3Only", "NO")
            End If
        End Set
    End Property

    Friend Property CurrentUserNameOrSource As String
        Get
            Dim value As String = String.Empty
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            If RegKey.GetValue("CurrentUserNameOrSource") Is Nothing OrElse RegKey.GetValue("CurrentUserNameOrSource").ToString.Length = 0 Then
                Return "OL"
            Else
                value = RegKey.GetValue("CurrentUserNameOrSource").ToString
                ' The two keywords are recognised in any letter case and returned upper-cased:
                ' "ol" gives "OL" and "Win" gives "WIN". Any other text, such as "someUser", is
                ' returned exactly as stored.
                If value.ToUpper = "OL" Or value.Length = 0 Then
                    Return "OL"
                ElseIf value.ToUpper = "WIN" Then
                    Return "WIN"
                Else
                    Return value
                End If
            End If
        End Get
        Set(ByVal value As String)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            ' The value is written unchanged, so a lower-case "win" is stored as written and only
            ' normalised when read.
            RegKey.SetValue("CurrentUserNameOrSource", value)
        End Set
    End Property

    Friend Property AllowEditTimeCatcherConfiguration As Boolean
        Get
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            ' The registry value name is "AllowEditConfiguration", the same name the
            ' garnovexAbsence switch uses. The two stay separate only because this one reads
            ' _garnovexTimeCatcher, so keep that name if the property is renamed.
            If RegKey.GetValue("AllowEditConfiguration") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowEditConfiguration").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("AllowEditConfiguration", "YES")
            Else
                RegKey.SetValue("AllowEditConfiguration", "NO")
            End If
        End Set
    End Property

    Friend Property AllowDeleteTimes As Boolean
        Get
            ' Defaults to True; a stored NO denies deleting times.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            If RegKey.GetValue("AllowDeleteTimes") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowDeleteTimes").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("AllowDeleteTimes", "YES")
            Else
                RegKey.SetValue("AllowDeleteTimes", "NO")
            End If
        End Set
    End Property

    Friend Property AllowDeleteReports As Boolean
        Get
            ' Missing gives True; any non-YES text gives False.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            If RegKey.GetValue("AllowDeleteReports") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowDeleteReports").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("AllowDeleteReports", "YES")
            Else
                RegKey.SetValue("AllowDeleteReports", "NO")
            End If
        End Set
    End Property

    Friend Property AllowExportAndPrintReports As Boolean
        Get
            ' Defaults to True, kept apart from the garnovexAbsence AllowExportAndPrint switch by
            ' both value name and subkey.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            If RegKey.GetValue("AllowExportAndPrintReports") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowExportAndPrintReports").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("AllowExportAndPrintReports", "YES")
            Else
                RegKey.SetValue("AllowExportAndPrintReports", "NO")
            End If
        End Set
    End Property

    Friend Property AllowShowStatisticReports As Boolean
        Get
            ' Defaults to True; YES in any letter case also gives True.
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)

            If RegKey.GetValue("AllowShowStatisticReports") Is Nothing Then
                Return True
            Else
                If RegKey.GetValue("AllowShowStatisticReports").ToString.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            RegKey = Registry.CurrentUser.CreateSubKey(_garnovexTimeCatcher)
            If value = True Then
                RegKey.SetValue("AllowShowStatisticReports", "YES")
            Else
                RegKey.SetValue("AllowShowStatisticReports", "NO")
            End If
        End Set
    End Property

#End Region

#Region "GetValue"

    ''' <summary>
    ''' The lookup behind the _General properties. This overload returns Nothing for a missing,
    ''' empty or whitespace-only value and otherwise returns the stored text. It also repoints the
    ''' shared RegKey to the subkey for path.
    ''' </summary>
    Private Function GetValue(ByVal path As String, ByVal key As String) As String
        RegKey = Registry.CurrentUser.CreateSubKey(path)

        ' Each GetValue(key) call is a fresh registry read, done up to three times here.
        ' String.IsNullOrWhiteSpace treats "   " like a missing value, which the inline getters
        ' elsewhere do not.
        If RegKey.GetValue(key) Is Nothing OrElse String.IsNullOrWhiteSpace(RegKey.GetValue(key).ToString) Then
            Return Nothing
        Else
            Return RegKey.GetValue(key).ToString
        End If
    End Function

    ''' <summary>
    ''' Same test as the two-argument overload, but it returns defaultValue instead of Nothing. For
    ''' example, "Language" stored as " " gives "Deutsch".
    ''' </summary>
    Private Function GetValue(ByVal path As String, ByVal key As String, ByVal defaultValue As String) As String
        RegKey = Registry.CurrentUser.CreateSubKey(path)

        If RegKey.GetValue(key) Is Nothing OrElse String.IsNullOrWhiteSpace(RegKey.GetValue(key).ToString) Then
            Return defaultValue
        Else
            Return RegKey.GetValue(key).ToString
        End If
    End Function

    ''' <summary>
    ''' Chosen for Boolean defaults such as False or True. Whitespace or a missing value gives
    ''' defaultValue; anything else becomes True only when it upper-cases to YES.
    ''' </summary>
    Private Function GetValue(ByVal path As String, ByVal key As String, ByVal defaultValue As Boolean) As Boolean
        RegKey = Registry.CurrentUser.CreateSubKey(path)

        If RegKey.GetValue(key) Is Nothing OrElse String.IsNullOrWhiteSpace(RegKey.GetValue(key).ToString) Then
            Return defaultValue
        Else
            ' The comparison is exact after upper-casing: "yes" gives True, but "YES " with a
            ' trailing space or "1" gives False rather than the default.
            Return (RegKey.GetValue(key).ToString.ToUpper = "YES")
        End If
    End Function

#End Region

End Module
