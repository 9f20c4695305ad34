' Loads and saves the add-in's interface texts as one XML language file and hands them to callers
' as typed properties. clsLanguages owns one section object per module. Each section keeps German
' defaults in private fields and exposes them through read-write TXT properties, whose getters
' turn the space-framed line-break marker into real line breaks. LoadXML builds the file path from
' a language code, stores it in a shared field and deserializes the file, and it returns a default
' instance whenever any step fails. SaveXML serializes the whole object back to that shared path,
' so it depends on an earlier LoadXML call.
Imports System.Xml.Serialization

''' <summary>
''' Root of a language file, with one section object per module, each a set of TXTnnnn texts. An
''' instance made with New holds the German defaults. LoadXML and SaveXML move it from and to an XML
''' file under the valroTra root element.
''' </summary>
<Serializable()> _
Public Class clsLanguages

    ''' <summary>
    ''' Set once, when the class is first used. The result of GetAssemblyPath is joined directly to
    ''' "Language\", so it must end with a path separator for the folder to sit under it.
    ''' </summary>
    Private Shared _languagepath As String = GetAssemblyPath() & "Language\"
    ''' <summary>
    ''' Full path of the last language file passed to LoadXML. Because it is shared, loading another
    ''' language changes where every instance saves.
    ''' </summary>
    Private Shared _languagefile As String = Nothing

    ''' <summary>
    ''' Created here so that an instance made with New, or a file lacking this section, still has
    ''' every default text.
    ''' </summary>
    Private _General As New Language_General
    ''' <summary>
    ''' The field name plays no part in the file format. The element name comes from the XmlElement
    ''' attribute on the public property, so this field can be renamed freely while the property and
    ''' its attribute cannot.
    ''' </summary>
    Private _garnovexSMS As New Language_garnovexSMS
    ''' <summary>
    ''' Declared before the Workflow field, but saved files follow the order of the public
    ''' properties. There garnovexWorkflow comes before garnovexAbsence, so the file lists the
    ''' Workflow element first.
    ''' </summary>
    Private _garnovexAbsence As New Language_garnovexAbsence
    ''' <summary>
    ''' A caller that keeps this section object from one instance goes on reading it after LoadXML.
    ''' LoadXML returns a new clsLanguages with new section objects, so callers must read the
    ''' sections of the returned instance to see the loaded texts.
    ''' </summary>
    Private _garnovexWorkflow As New Language_garnovexWorkflow
    ''' <summary>
    ''' The property setter accepts Nothing without a check. The serializer leaves a section that is
    ''' Nothing out of the saved file, and any later read of a text through it fails, so code that
    ''' replaces a section should pass a real object.
    ''' </summary>
    Private _garnovexTimeCatcher As New Language_garnovexTimeCatcher

    ''' <summary>
    ''' Writes this instance to the file chosen by the last LoadXML call. The file name is shared by
    ''' all instances and set only in LoadXML, so LoadXML must have run before this is called.
    ''' </summary>
    Public Sub SaveXML()

        ' Typed as the abstract writer, so only XmlWriter members are used. The concrete text
        ' writer is created after the folder check, because opening the file while its folder is
        ' missing would fail.
        Dim wOut As System.Xml.XmlWriter = Nothing
        ' DirectoryInfo only describes the folder, and nothing is created until Create is called.
        Dim sPath As New IO.DirectoryInfo(_languagepath)

        ' The folder must exist before the writer opens the file, because the writer does not
        ' create missing folders.
        If Not sPath.Exists Then sPath.Create()

        ' New UTF8Encoding() writes no byte order mark. The writer creates the file or overwrites
        ' an existing one, so the whole language file is replaced on every save.
        wOut = New System.Xml.XmlTextWriter(_languagefile, New System.Text.UTF8Encoding())
        ' Must match the root name in LoadXML. A file with any other root fails to deserialize,
        ' and LoadXML then falls back to the defaults.
        Dim xmlRoot As New XmlRootAttribute("valroTra")
        ' The root attribute maps the class to the valroTra element instead of its own name.
        Dim xmlSerial As New XmlSerializer(GetType(clsLanguages), xmlRoot)
        ' XmlSerializer reads the public properties, so each text is written as its getter returns
        ' it. The " <CrLf> " placeholders therefore reach the file as real line breaks. Private
        ' fields and the shared path fields are not written.
        xmlSerial.Serialize(wOut, Me)
        ' Closing flushes the buffered output. Without it the file can be left incomplete.
        wOut.Close()

    End Sub

    ''' <summary>
    ''' Reads "&lt;Language&gt;.xml" from the language folder into a new instance. Sections or texts
    ''' missing from the file keep their German defaults. The result is never Nothing.
    ''' </summary>
    Public Shared Function LoadXML(Language As String) As clsLanguages

        ' Every failing statement below is skipped rather than raised. A missing or locked file,
        ' malformed XML or a root element other than valroTra all leave LoadXML as Nothing. The
        ' check at the end then returns an instance holding the German defaults.
        On Error Resume Next

        ' Declared before any statement that can fail. If the StreamReader constructor fails, this
        ' stays Nothing, and under Resume Next the later Deserialize and Close calls on it raise
        ' errors that are skipped, leaving the function result Nothing until the final check.
        Dim sRead As IO.StreamReader = Nothing

        ' The shared file name is set before the file is opened, so it stays set even when loading
        ' fails, and a later SaveXML writes the defaults under this name. Example: Language "EN"
        ' gives the assembly path followed by "Language\EN.xml".
        _languagefile = _languagepath & Language & ".xml"

        ' The reader assumes UTF-8 unless the file starts with a byte order mark, which matches
        ' the output of SaveXML. The encoding named in the XML declaration is not used when
        ' reading from a text reader, so hand-edited files must be UTF-8 or carry a byte order
        ' mark.
        sRead = New IO.StreamReader(_languagefile)
        ' Same root name as in SaveXML.
        Dim xmlRoot As New XmlRootAttribute("valroTra")
        ' The root override must match SaveXML here too. Without it the serializer would expect an
        ' element named after the class and reject files whose root is valroTra, which would send
        ' every load to the default instance.
        Dim xmlSerial As New XmlSerializer(GetType(clsLanguages), xmlRoot)
        ' When deserializing failed, LoadXML is still Nothing here and is replaced below.
        LoadXML = CType(xmlSerial.Deserialize(sRead), clsLanguages)
        ' Resume Next lets this line run even after Deserialize raised an error, so a file that
        ' was opened is released in that case too. When opening failed, sRead is Nothing and the
        ' error from this call is skipped like the others.
        sRead.Close()

        ' Callers never get Nothing back, whatever failed above.
        If LoadXML Is Nothing Then LoadXML = New clsLanguages

    End Function


    ''' <summary>
    ''' The element names are the file format. Renaming a property or an XmlElement name makes
    ''' existing language files lose that section, because XmlSerializer skips elements it does not
    ''' know and the section keeps its defaults. Saved files list the sections in the order the
    ''' properties are declared here.
    ''' </summary>
    <XmlElement("General")> _
    Public Property General As Language_General
        Get
            ' Returns the stored section object itself. A caller that changes a text through it
            ' changes what the next SaveXML writes for this instance.
            Return _General
        End Get
        Set(value As Language_General)
            ' On load the serializer builds a whole Language_General from the General element and
            ' passes it here, replacing the default section in one step. Texts that the element
            ' lacks survive only because the new object starts from the same field initialisers.
            _General = value
        End Set
    End Property

    ''' <summary>
    ''' A file without this element leaves the default section in place. The element name follows
    ''' the same rule as General.
    ''' </summary>
    <XmlElement("garnovexSMS")> _
    Public Property garnovexSMS As Language_garnovexSMS
        Get
            ' During SaveXML the serializer calls this getter and then the getter of each TXT
            ' property in the section. That is why the file holds converted line breaks rather
            ' than markers.
            Return _garnovexSMS
        End Get
        Set(value As Language_garnovexSMS)
            ' Swapping this section from code changes nothing on disk. The change is kept only if
            ' SaveXML runs afterwards, and it goes to whichever file name the last LoadXML stored.
            _garnovexSMS = value
        End Set
    End Property

    ''' <summary>
    ''' A file without this element leaves the default section in place. The element name follows
    ''' the same rule as General.
    ''' </summary>
    <XmlElement("garnovexWorkflow")> _
    Public Property garnovexWorkflow As Language_garnovexWorkflow
        Get
            ' Declared second among the section properties, so a saved file puts the
            ' garnovexWorkflow element right after General, even though its backing field is
            ' declared after the Absence field.
            Return _garnovexWorkflow
        End Get
        Set(value As Language_garnovexWorkflow)
            ' Assigning Nothing here is not checked. The serializer then omits the element on
            ' save, and a later load of that file leaves the Workflow section with its German
            ' defaults.
            _garnovexWorkflow = value
        End Set
    End Property


    ''' <summary>
    ''' A file without this element leaves the default section in place. The element name follows
    ''' the same rule as General.
    ''' </summary>
    <XmlElement("garnovexAbsence")> _
    Public Property garnovexAbsence As Language_garnovexAbsence
        Get
            ' A caller that cached the object before the setter ran keeps reading the replaced
            ' section. Reading through the property each time sees the latest assignment.
            Return _garnovexAbsence
        End Get
        Set(value As Language_garnovexAbsence)
            ' Called by the serializer when a garnovexAbsence element is present. It receives a
            ' fully built section whose missing texts already hold the German defaults.
            _garnovexAbsence = value
        End Set
    End Property


    ''' <summary>
    ''' A file without this element leaves the default section in place. The element name follows
    ''' the same rule as General.
    ''' </summary>
    <XmlElement("garnovexTimeCatcher")> _
    Public Property garnovexTimeCatcher As Language_garnovexTimeCatcher
        Get
            ' This is the last section property, so garnovexTimeCatcher is the last child of the
            ' valroTra root in a saved file.
            Return _garnovexTimeCatcher
        End Get
        Set(value As Language_garnovexTimeCatcher)
            ' Replaces all time tracking texts in one step. Single texts can instead be changed
            ' through the section's own TXT setters without replacing the object.
            _garnovexTimeCatcher = value
        End Set
    End Property

#Region "General"
    ''' <summary>
    ''' Texts shared by the settings, licence and calendar dialogs, stored under the General
    ''' element. Raw text lives in the private fields, and line breaks are applied only on read.
    ''' </summary>
    <Serializable()>
    Public Class Language_General
        ''' <summary>
        ''' The initialisers are the German defaults. XmlSerializer creates a fresh instance before
        ''' filling it, so any TXT element a language file leaves out keeps its default here. An
        ''' empty element gives an empty text.
        ''' </summary>
        Private _TXT0001 As String = "Sprache"
        ''' <summary>
        ''' A plain one-word label with no marker. The getter hands it back exactly as stored, so a
        ''' translation may be any text without special characters.
        ''' </summary>
        Private _TXT0002 As String = "Lizenz"
        ''' <summary>
        ''' The TXT number, not the wording, is the key. A language file finds this text through its
        ''' TXT0003 element inside General, so two keys may carry the same words without clashing.
        ''' </summary>
        Private _TXT0003 As String = "Module"
        ''' <summary>
        ''' After the getter the text is two lines, split after the comma, with the second line
        ''' starting at 'damit'. Both spaces around the marker are consumed, so neither line keeps a
        ''' stray space at the join.
        ''' </summary>
        Private _TXT0004 As String = "Sie müssen Outlook neu starten, <CrLf> damit die Sprachänderung wirksam wird."
        ''' <summary>
        ''' The same word is stored again as garnovexSMS TXT0032 and garnovexWorkflow TXT0068. Each
        ''' section keeps its own field and element, so a language file must translate every
        ''' occurrence separately.
        ''' </summary>
        Private _TXT0005 As String = "INFO"
        ''' <summary>
        ''' Reads 'Öffnet den Datei-Browser', CR LF, 'zur Auswahl der Lizenzdatei'. If a hand edit
        ''' drops one of the spaces beside the marker, the marker stays in the returned text,
        ''' because only the exact space-framed form is matched.
        ''' </summary>
        Private _TXT0006 As String = "Öffnet den Datei-Browser <CrLf> zur Auswahl der Lizenzdatei"
        ''' <summary>
        ''' Same default as garnovexWorkflow TXT0029. The keys are independent, so translating one
        ''' leaves the other in German.
        ''' </summary>
        Private _TXT0007 As String = "Einstellungen"
        Private _TXT0008 As String = "Name"
        Private _TXT0009 As String = "Lizenzdatei"
        Private _TXT0010 As String = "Lizenz anfordern"
        Private _TXT0011 As String = "Lizenz auswählen"
        ''' <summary>
        ''' TXT0012 and TXT0013 are labels for licence details. Both are returned as stored, so any
        ''' leading or trailing spaces in a translation reach the caller unchanged.
        ''' </summary>
        Private _TXT0012 As String = "Lizenznehmer"
        Private _TXT0013 As String = "LizenzKey"
        Private _TXT0014 As String = "für Version"
        ''' <summary>
        ''' The lower-case start is kept as written. The getter does no case change or trimming, so
        ''' capitalisation is entirely up to the language file.
        ''' </summary>
        Private _TXT0015 As String = "lizenzierte Module"
        ''' <summary>
        ''' Reads as a .NET custom date format rather than a label. ddd is the abbreviated day name
        ''' in the current culture, dd and MM are the two-digit day and month, and yyyy is the
        ''' four-digit year. A translation may reorder these parts but must keep them valid format
        ''' specifiers.
        ''' </summary>
        Private _TXT0016 As String = "ddd dd.MM.yyyy"
        ''' <summary>
        ''' A 24-hour time format with two-digit hours and minutes.
        ''' </summary>
        Private _TXT0017 As String = "HH:mm"
        ''' <summary>
        ''' Same default as garnovexAbsence TXT0139. The two are independent keys, so a file must
        ''' carry both to translate both.
        ''' </summary>
        Private _TXT0018 As String = "Arbeitstage"
        ''' <summary>
        ''' A plain label. Unlike TXT0016 and TXT0017 it holds no format specifiers, so its wording
        ''' has no rule beyond avoiding the marker.
        ''' </summary>
        Private _TXT0019 As String = "Wochentage"
        Private _TXT0020 As String = "Feiertage"
        ''' <summary>
        ''' TXT0021 and TXT0022 are full sentences that differ only in the day named. Neither holds
        ''' a marker, so each is returned on one line.
        ''' </summary>
        Private _TXT0021 As String = "Samstag ist kein Arbeitstag"
        Private _TXT0022 As String = "Sonntag ist kein Arbeitstag"
        ''' <summary>
        ''' Two lines after the getter, broken after 'Feier-' so the hyphenated compound continues
        ''' on the second line. A translation can move the marker to any word boundary as long as it
        ''' keeps one space on each side.
        ''' </summary>
        Private _TXT0023 As String = "Einstellungen zu Feier- <CrLf> und arbeitsfreien Tagen"
        ''' <summary>
        ''' Reads 'Öffnet den File-Browser zur', CR LF, 'Auswahl der Feiertags-Datei.'. The same
        ''' shape appears in garnovexWorkflow TXT0040 and garnovexAbsence TXT0040 with other file
        ''' names, each under its own key.
        ''' </summary>
        Private _TXT0024 As String = "Öffnet den File-Browser zur <CrLf> Auswahl der Feiertags-Datei."
        ''' <summary>
        ''' One line. It follows the same wording pattern as garnovexAbsence TXT0041, which names a
        ''' different file.
        ''' </summary>
        Private _TXT0025 As String = "Öffnet die Feiertags-Datei zur Bearbeitung."
        ''' <summary>
        ''' There is no placeholder here, so the run of spaces before the second sentence is
        ''' returned as spaces on a single line.
        ''' </summary>
        Private _TXT0026 As String = "1-ter Mausklick markiert das Startdatum.   2-ter Mausklick markiert das Enddatum."
        ''' <summary>
        ''' Same default as garnovexAbsence TXT0107 and garnovexTimeCatcher TXT0074. Three
        ''' independent keys hold the one message, and each needs its own translation.
        ''' </summary>
        Private _TXT0027 As String = "Der Testzeitraum ist abgelaufen."
        ''' <summary>
        ''' The trailing space after the dots is part of the text and survives the getter, because
        ''' it is not part of a marker. garnovexAbsence TXT0106 and garnovexTimeCatcher TXT0073 have
        ''' the same words without this space.
        ''' </summary>
        Private _TXT0028 As String = "Einen Moment bitte ... "
        Private _TXT0029 As String = "Der Feldinhalt entspricht nicht den Vorgaben des Administrators."
        ''' <summary>
        ''' The getter leaves "1%" in place. The doubled placeholder gives an empty line:
        ''' "konvertiert werden. &lt;CrLf&gt;  &lt;CrLf&gt; Das" reads "konvertiert werden.", CR LF,
        ''' CR LF, "Das".
        ''' </summary>
        Private _TXT0030 As String = "Der Wert '1%' kann nicht in ein Datum konvertiert werden. <CrLf>  <CrLf> Das Datumsformat in der Datei 'HolidayList.txt' muß mit dem Datumsformat ihres Computers (Ländereinstellungen) übereinstimmen."
        ''' <summary>
        ''' The getter leaves "1%" in place. The text reads as one line, an empty line, then two
        ''' lines.
        ''' </summary>
        Private _TXT0031 As String = "1% kann nicht verwendet werden. <CrLf>  <CrLf> Eine oder mehrere Konfigurations- bzw. <CrLf> Daten-Dateien sind nicht erreichbar."
        ''' <summary>
        ''' This section writes its tokens as "1%" and "2%", while the other sections use "%1" and
        ''' "%2". The getter returns either form unchanged, so a translation must keep the token
        ''' exactly as written here.
        ''' </summary>
        Private _TXT0032 As String = "Sie möchten die valroTra in der Version 1% benutzen. Ihre Lizenz erlaubt ihnen aber nur die Benutzung der Version 2%"
        ''' <summary>
        ''' There is no placeholder here, so the spaces stay as spaces.
        ''' </summary>
        Private _TXT0033 As String = "Bitte installieren sie die zu ihrer Lizenz passenden Version der valroTra oder erneuern sie ihre Lizenz.     Einen Moment bitte ... "
        ''' <summary>
        ''' After the getter this is the statement line, CR LF, CR LF, then the question. A
        ''' translation should keep both markers with two spaces between them, or the empty line
        ''' disappears.
        ''' </summary>
        Private _TXT0034 As String = "Die Fehlermeldung wird an 'exception@support.example' gesendet? <CrLf>  <CrLf> Möchten Sie das zulassen?"

        ''' <summary>
        ''' The getter turns each " &lt;CrLf&gt; " (one space on each side included) into CR LF, and
        ''' the setter stores the text unchanged. Example: "A &lt;CrLf&gt; B" reads back as "A", CR
        ''' LF, "B", while "A&lt;CrLf&gt;B" stays as it is because the spaces are part of the match.
        ''' The stored value must not be Nothing, since the getter calls Replace on it. This rule
        ''' holds for every TXT property in all five classes.
        ''' </summary>
        Public Property TXT0001 As String
            Get
                Return _TXT0001.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0001 = value
            End Set
        End Property
        ''' <summary>
        ''' Like TXT0001 it has no XmlElement attribute, so its element is named TXT0002 and lives
        ''' inside the General element. A TXT0002 in another section is a different element and
        ''' never clashes with this one.
        ''' </summary>
        Public Property TXT0002 As String
            Get
                ' String.Replace returns the original string when the marker is absent, so reading
                ' a text with no breaks, such as this one, builds no new string.
                Return _TXT0002.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                ' Stores the value untouched: no trimming, no check for Nothing and no conversion.
                ' Leading or trailing spaces given here are returned by the getter too.
                _TXT0002 = value
            End Set
        End Property
        Public Property TXT0003 As String
            Get
                ' Replace compares ordinally and case-sensitively. A file holding ' <crlf> ' or '
                ' <CRLF> ' keeps that text literally, because only the exact ' <CrLf> ' form is
                ' matched.
                Return _TXT0003.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                ' The serializer calls this setter on load with the element's text. If the TXT0003
                ' element is missing, the setter is never called and the German default stays.
                _TXT0003 = value
            End Set
        End Property
        Public Property TXT0004 As String
            Get
                Return _TXT0004.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                ' Text that already holds real line breaks is accepted. The getter only looks for
                ' the marker, so CR LF given here comes back unchanged.
                _TXT0004 = value
            End Set
        End Property
        Public Property TXT0005 As String
            Get
                Return _TXT0005.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0005 = value
            End Set
        End Property
        Public Property TXT0006 As String
            Get
                ' Two markers separated by a single space do not both match. In 'A <CrLf> <CrLf>
                ' B' the first match takes the shared space, so the result is 'A', CR LF, '<CrLf>
                ' B'. Texts that need an empty line therefore put two spaces between the markers.
                Return _TXT0006.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                ' A value written here with an unframed marker, such as 'A<CrLf>B', is saved with
                ' its angle brackets escaped as entities and read back as the same literal text.
                ' It never turns into a line break.
                _TXT0006 = value
            End Set
        End Property
        Public Property TXT0007 As String
            Get
                ' After SaveXML and LoadXML the field holds real line breaks instead of markers,
                ' since the file stores the getter's output. The getter then has nothing to
                ' replace and returns the text as loaded.
                Return _TXT0007.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0007 = value
            End Set
        End Property
        Public Property TXT0008 As String
            Get
                ' Empty text is allowed. An empty TXT0008 element sets an empty string, and the
                ' getter returns it empty instead of falling back to the default.
                Return _TXT0008.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0008 = value
            End Set
        End Property
        Public Property TXT0009 As String
            Get
                ' In a hand-edited file the serializer accepts the TXT elements of a section in
                ' any order. It skips elements with unknown names, such as a misspelt TXT number,
                ' and that text keeps its default.
                Return _TXT0009.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0009 = value
            End Set
        End Property
        Public Property TXT0010 As String
            Get
                ' Assigning a getter result back, as in x.TXT0010 = x.TXT0010, stores the
                ' converted text. The markers are then gone from the field, but later reads return
                ' the same string as before.
                Return _TXT0010.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0010 = value
            End Set
        End Property
        Public Property TXT0011 As String
            Get
                ' A hand-edited file must write '&' as '&amp;' and '<' as '&lt;' inside this
                ' element. A bare one makes the whole file fail to parse, and LoadXML then returns
                ' German defaults for every section.
                Return _TXT0011.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0011 = value
            End Set
        End Property
        Public Property TXT0012 As String
            Get
                Return _TXT0012.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0012 = value
            End Set
        End Property
        Public Property TXT0013 As String
            Get
                Return _TXT0013.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0013 = value
            End Set
        End Property
        Public Property TXT0014 As String
            Get
                Return _TXT0014.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0014 = value
            End Set
        End Property
        Public Property TXT0015 As String
            Get
                Return _TXT0015.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0015 = value
            End Set
        End Property

        Public Property TXT0016 As String
            Get
                ' The date pattern has no marker, so it reaches the caller exactly as stored. A
                ' marker placed here would put a line break inside the pattern.
                Return _TXT0016.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0016 = value
            End Set
        End Property
        Public Property TXT0017 As String
            Get
                ' HH is the 24-hour hour in .NET custom formats, while hh would give the 12-hour
                ' hour. The getter passes the pattern through unchanged.
                Return _TXT0017.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0017 = value
            End Set
        End Property
        Public Property TXT0018 As String
            Get
                Return _TXT0018.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0018 = value
            End Set
        End Property
        Public Property TXT0019 As String
            Get
                Return _TXT0019.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0019 = value
            End Set
        End Property
        Public Property TXT0020 As String
            Get
                Return _TXT0020.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0020 = value
            End Set
        End Property
        Public Property TXT0021 As String
            Get
                ' A marker at the very start of a text is matched only if a space comes before it.
                ' Text beginning '<CrLf> A' stays literal, while ' <CrLf> A' becomes CR LF
                ' followed by 'A'.
                Return _TXT0021.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0021 = value
            End Set
        End Property
        Public Property TXT0022 As String
            Get
                Return _TXT0022.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0022 = value
            End Set
        End Property

        Public Property TXT0023 As String
            Get
                ' Markers are replaced left to right without overlap, so several breaks in one
                ' text each become one CR LF. Here the single marker gives two lines.
                Return _TXT0023.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0023 = value
            End Set
        End Property
        Public Property TXT0024 As String
            Get
                Return _TXT0024.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0024 = value
            End Set
        End Property
        Public Property TXT0025 As String
            Get
                Return _TXT0025.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0025 = value
            End Set
        End Property
        Public Property TXT0026 As String
            Get
                ' The run of spaces is not framed by a marker, so the two click instructions come
                ' back on one line separated by three spaces.
                Return _TXT0026.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0026 = value
            End Set
        End Property
        Public Property TXT0027 As String
            Get
                Return _TXT0027.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0027 = value
            End Set
        End Property
        Public Property TXT0028 As String
            Get
                Return _TXT0028.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0028 = value
            End Set
        End Property

        Public Property TXT0029 As String
            Get
                Return _TXT0029.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0029 = value
            End Set
        End Property
        Public Property TXT0030 As String
            Get
                Return _TXT0030.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0030 = value
            End Set
        End Property
        Public Property TXT0031 As String
            Get
                Return _TXT0031.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0031 = value
            End Set
        End Property
        Public Property TXT0032 As String
            Get
                ' The getter does not know about the '1%' and '2%' tokens and returns them as they
                ' are. Whatever replaces them depends on the code that reads this text.
                Return _TXT0032.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0032 = value
            End Set
        End Property
        Public Property TXT0033 As String
            Get
                ' Returned on one line with its run of five spaces intact. Only a framed marker
                ' could turn part of it into a break.
                Return _TXT0033.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0033 = value
            End Set
        End Property
        Public Property TXT0034 As String
            Get
                ' The first marker consumes one space on each side, leaving the second marker
                ' framed by the remaining spaces. The default therefore gives the statement, two
                ' CR LF pairs and the question.
                Return _TXT0034.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0034 = value
            End Set
        End Property

    End Class
#End Region

#Region "garnovexSMS"
    ''' <summary>
    ''' Texts of the SMS module, stored under the garnovexSMS element.
    ''' </summary>
    <Serializable()>
    Public Class Language_garnovexSMS

        ''' <summary>
        ''' German defaults, kept for any element a language file leaves out.
        ''' </summary>
        Private _TXT0001 As String = "SMS versenden"
        ''' <summary>
        ''' Same default as TXT0014. TXT0002 and TXT0014 are separate keys for the same word.
        ''' </summary>
        Private _TXT0002 As String = "Absender"
        ''' <summary>
        ''' Three keys share this default: TXT0003, TXT0007 and TXT0016. A language file can
        ''' translate them differently, and one that it leaves out keeps the German word.
        ''' </summary>
        Private _TXT0003 As String = "Empfänger"
        ''' <summary>
        ''' Same default as TXT0018. Each key is read and written independently.
        ''' </summary>
        Private _TXT0004 As String = "SMS-Text"
        Private _TXT0005 As String = "TelefonNr"
        ''' <summary>
        ''' A plain label with no marker. The getter returns it unchanged.
        ''' </summary>
        Private _TXT0006 As String = "Gesendete SMS"
        ''' <summary>
        ''' Same text as TXT0003 but its own key, so a language file can give the two different
        ''' texts.
        ''' </summary>
        Private _TXT0007 As String = "Empfänger"
        ''' <summary>
        ''' A unit word with no number or token in it. Any count shown next to it is not part of
        ''' this text.
        ''' </summary>
        Private _TXT0008 As String = "Zeichen"
        Private _TXT0009 As String = "SMS"
        ''' <summary>
        ''' The module name inside this title is plain text, not a token. A translation may keep it
        ''' or change it without affecting any lookup, since lookups use the TXT key.
        ''' </summary>
        Private _TXT0010 As String = "garnovexSMS - Konfiguration"
        Private _TXT0011 As String = "Konfiguration speichern"
        ''' <summary>
        ''' An abbreviated form of TXT0020. The two keys are separate, so a file can shorten one and
        ''' spell out the other.
        ''' </summary>
        Private _TXT0012 As String = "Int. Landesvorwahl"
        Private _TXT0013 As String = "Konfiguration bearbeiten"
        Private _TXT0014 As String = "Absender"
        ''' <summary>
        ''' After the getter this is three lines, because each placeholder becomes one line break.
        ''' </summary>
        Private _TXT0015 As String = "Bis zu 11 alphanumerische Zeichen (zB. Firma.example) <CrLf> oder <CrLf> eine gültige Telefonnummer (zB. +491701234567)."
        Private _TXT0016 As String = "Empfänger"
        ''' <summary>
        ''' Two lines after the getter, broken after 'im'. The example number in brackets is plain
        ''' text, and nothing in this class checks it.
        ''' </summary>
        Private _TXT0017 As String = "Telefonnummer des Empfängers im <CrLf> internationalen Format (zB. +491701234567)."
        Private _TXT0018 As String = "SMS-Text"
        ''' <summary>
        ''' Three lines after the getter. The count 160 appears twice as plain text, so changing it
        ''' in a translation changes only the message and no limit.
        ''' </summary>
        Private _TXT0019 As String = "160 Zeichen entsprechen einer SMS. <CrLf> Wenn mehr als 160 Zeichen eingegeben werden, <CrLf> wird der Text automatisch auf mehrere SMS aufgeteil."
        ''' <summary>
        ''' Spelled-out form of TXT0012. It holds no marker and is returned on one line.
        ''' </summary>
        Private _TXT0020 As String = "internationale Landesvorwahl"
        ''' <summary>
        ''' Three lines after the getter, broken after 'im' and after 'sind,'. The breaks come only
        ''' from the two framed markers.
        ''' </summary>
        Private _TXT0021 As String = "Wenn die Kontakte in Outlook nicht im <CrLf> internationalen Format gespeichertert sind, <CrLf> wird automatisch diese Vorwahl verwendet."
        Private _TXT0022 As String = "SMS Empfänger auswählen"
        ''' <summary>
        ''' Two lines after the getter, split before the address book phrase. The same pattern
        ''' appears in garnovexWorkflow TXT0019, TXT0021 and TXT0113, each under its own key.
        ''' </summary>
        Private _TXT0023 As String = "SMS Empfänger aus dem <CrLf> Outlook-Adressbuch auswählen"
        Private _TXT0024 As String = "SMS Empfänger löschen"
        ''' <summary>
        ''' Two lines after the getter, split after 'bisher'. The second line starts without a space
        ''' because the marker took it.
        ''' </summary>
        Private _TXT0025 As String = "Löscht alle bisher <CrLf> ausgewählten SMS Empfänger"
        Private _TXT0026 As String = "Eingabefelder zurücksetzen"
        ''' <summary>
        ''' TXT0027 to TXT0029 are single-line messages. None of them holds a token or marker, so
        ''' each is returned exactly as stored.
        ''' </summary>
        Private _TXT0027 As String = "Es wurde kein Absender angegeben."
        Private _TXT0028 As String = "Es wurde kein gültiger Empfänger angegeben."
        Private _TXT0029 As String = "Es wurde kein Text eingegeben."
        ''' <summary>
        ''' Same default as garnovexWorkflow TXT0066 and garnovexAbsence TXT0005. These are three
        ''' independent keys.
        ''' </summary>
        Private _TXT0030 As String = "ACHTUNG"
        ''' <summary>
        ''' A one-line success message with no token. It is returned exactly as stored.
        ''' </summary>
        Private _TXT0031 As String = "EMail wurde erfolgreich versendet."
        Private _TXT0032 As String = "INFO"

        ''' <summary>
        ''' Same read rule as Language_General.TXT0001: " &lt;CrLf&gt; " becomes CR LF, and the
        ''' setter stores raw text.
        ''' </summary>
        Public Property TXT0001 As String
            Get
                Return _TXT0001.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0001 = value
            End Set
        End Property
        ''' <summary>
        ''' The element for this text is TXT0002 inside garnovexSMS. It is found by its name within
        ''' that section, not by its position.
        ''' </summary>
        Public Property TXT0002 As String
            Get
                ' No marker in the default, so the stored string itself is returned. A translation
                ' that adds one turns this label into two lines.
                Return _TXT0002.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                ' Called from code or by the serializer on load. Both paths store the raw value,
                ' and conversion happens only on reading.
                _TXT0002 = value
            End Set
        End Property
        Public Property TXT0003 As String
            Get
                ' The getter of TXT0003 and those of TXT0007 and TXT0016 return equal strings for
                ' the defaults. Only a language file can make them differ.
                Return _TXT0003.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0003 = value
            End Set
        End Property
        Public Property TXT0004 As String
            Get
                ' Reading works on the field's current value, so a text changed through the setter
                ' is returned converted on the very next read.
                Return _TXT0004.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0004 = value
            End Set
        End Property
        Public Property TXT0005 As String
            Get
                Return _TXT0005.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0005 = value
            End Set
        End Property
        Public Property TXT0006 As String
            Get
                Return _TXT0006.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0006 = value
            End Set
        End Property
        Public Property TXT0007 As String
            Get
                ' The caller gets a new string when a marker is replaced. Changing that string
                ' does not touch the stored field.
                Return _TXT0007.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0007 = value
            End Set
        End Property
        Public Property TXT0008 As String
            Get
                Return _TXT0008.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0008 = value
            End Set
        End Property
        Public Property TXT0009 As String
            Get
                ' The property must keep both a public getter and a public setter. The serializer
                ' only handles read-write properties, so a read-only one would vanish from saved
                ' files and could not be loaded.
                Return _TXT0009.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0009 = value
            End Set
        End Property
        Public Property TXT0010 As String
            Get
                Return _TXT0010.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0010 = value
            End Set
        End Property
        Public Property TXT0011 As String
            Get
                Return _TXT0011.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0011 = value
            End Set
        End Property
        Public Property TXT0012 As String
            Get
                Return _TXT0012.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0012 = value
            End Set
        End Property
        Public Property TXT0013 As String
            Get
                Return _TXT0013.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0013 = value
            End Set
        End Property
        Public Property TXT0014 As String
            Get
                ' Same default as TXT0002, returned unchanged. Which key a caller reads decides
                ' which translation it gets.
                Return _TXT0014.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0014 = value
            End Set
        End Property
        Public Property TXT0015 As String
            Get
                ' For the default this returns three lines, with 'oder' alone on the middle line,
                ' because the two markers sit on each side of it.
                Return _TXT0015.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0015 = value
            End Set
        End Property

        Public Property TXT0016 As String
            Get
                Return _TXT0016.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0016 = value
            End Set
        End Property
        Public Property TXT0017 As String
            Get
                ' Returns two lines for the default. The stored value keeps its marker, so the
                ' next read converts it again.
                Return _TXT0017.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0017 = value
            End Set
        End Property
        Public Property TXT0018 As String
            Get
                Return _TXT0018.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0018 = value
            End Set
        End Property
        Public Property TXT0019 As String
            Get
                ' The default holds two markers, so the result has three lines, broken after
                ' 'SMS.' and after 'werden,'.
                Return _TXT0019.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0019 = value
            End Set
        End Property
        Public Property TXT0020 As String
            Get
                Return _TXT0020.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0020 = value
            End Set
        End Property
        Public Property TXT0021 As String
            Get
                ' Converts both markers of the default. A translation with more lines just adds
                ' more framed markers.
                Return _TXT0021.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0021 = value
            End Set
        End Property
        Public Property TXT0022 As String
            Get
                Return _TXT0022.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0022 = value
            End Set
        End Property

        Public Property TXT0023 As String
            Get
                ' Two lines after conversion, the break falling before the address book phrase.
                Return _TXT0023.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0023 = value
            End Set
        End Property
        Public Property TXT0024 As String
            Get
                Return _TXT0024.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0024 = value
            End Set
        End Property
        Public Property TXT0025 As String
            Get
                Return _TXT0025.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0025 = value
            End Set
        End Property
        Public Property TXT0026 As String
            Get
                Return _TXT0026.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0026 = value
            End Set
        End Property
        Public Property TXT0027 As String
            Get
                ' A message with no marker, returned as stored. Reading it never changes the
                ' field.
                Return _TXT0027.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0027 = value
            End Set
        End Property
        Public Property TXT0028 As String
            Get
                Return _TXT0028.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0028 = value
            End Set
        End Property

        Public Property TXT0029 As String
            Get
                Return _TXT0029.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0029 = value
            End Set
        End Property
        Public Property TXT0030 As String
            Get
                Return _TXT0030.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0030 = value
            End Set
        End Property
        Public Property TXT0031 As String
            Get
                ' One-line message. The setter accepts any replacement, including one with markers
                ' that the getter would then convert.
                Return _TXT0031.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0031 = value
            End Set
        End Property
        Public Property TXT0032 As String
            Get
                ' Same default as General TXT0005 and garnovexWorkflow TXT0068. This getter reads
                ' only the SMS field.
                Return _TXT0032.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0032 = value
            End Set
        End Property
    End Class
#End Region

#Region "garnovexWorkflow"
    ''' <summary>
    ''' Texts of the approval workflow module, stored under the garnovexWorkflow element.
    ''' </summary>
    <Serializable()>
    Public Class Language_garnovexWorkflow

        ''' <summary>
        ''' German defaults, kept for any element a language file leaves out.
        ''' </summary>
        Private _TXT0001 As String = "mit garnovexWorkflow einen Antrag stellen"
        Private _TXT0002 As String = "Antragsteller"
        ''' <summary>
        ''' An abbreviation that TXT0014 uses again inside a sentence. A translation should use the
        ''' same term in both keys.
        ''' </summary>
        Private _TXT0003 As String = "PersonalNr"
        ''' <summary>
        ''' The same term is quoted in TXT0109. Keeping it consistent lets the message match the
        ''' label it refers to.
        ''' </summary>
        Private _TXT0004 As String = "Antragsart"
        ''' <summary>
        ''' TXT0005 to TXT0008 label a date and time range. TXT0106, TXT0110 and TXT0111 quote these
        ''' fields as 'DatumVon', 'DatumBis', 'ZeitVon' and 'ZeitBis', without spaces, so a
        ''' translation should decide how those quotes relate to these labels.
        ''' </summary>
        Private _TXT0005 As String = "Datum Von"
        Private _TXT0006 As String = "Datum Bis"
        Private _TXT0007 As String = "Zeit Von"
        Private _TXT0008 As String = "Zeit Bis"
        ''' <summary>
        ''' Same default as garnovexAbsence TXT0061. These are separate keys.
        ''' </summary>
        Private _TXT0009 As String = "Zeit angeben"
        Private _TXT0010 As String = "Bemerkung"
        ''' <summary>
        ''' This term recurs in TXT0017, TXT0020, TXT0021 and TXT0112. Each holds its own copy of
        ''' the word.
        ''' </summary>
        Private _TXT0011 As String = "Entscheider"
        Private _TXT0012 As String = "Konfiguration bearbeiten"
        Private _TXT0013 As String = "Antrag senden"
        ''' <summary>
        ''' Two lines after the getter, split after 'abweichen.'. The second line starts with 'Die'
        ''' without a leading space.
        ''' </summary>
        Private _TXT0014 As String = "Der Antragsteller kann vom Absender des Antrags abweichen. <CrLf> Die PersonalNr kann optional angegeben werden."
        Private _TXT0015 As String = "Die Antragsart dient der Klassifizierung."
        ''' <summary>
        ''' Three lines after the getter, starting with a lower-case 'hier'. The breaks fall after
        ''' 'begründet' and after 'für'.
        ''' </summary>
        Private _TXT0016 As String = "hier kann der Antrag begründet <CrLf> oder sonstige Informationen für <CrLf> den Entscheider angegeben werden."
        ''' <summary>
        ''' Two lines after the getter, split after 'Entscheiders'.
        ''' </summary>
        Private _TXT0017 As String = "Die Angabe eines Entscheiders <CrLf> ist zwingend notwendig."
        Private _TXT0018 As String = "Antragsteller auswählen"
        ''' <summary>
        ''' Two lines after the getter. TXT0021 and TXT0113 follow the same shape with another noun
        ''' in front.
        ''' </summary>
        Private _TXT0019 As String = "Antragsteller aus dem <CrLf> Outlook-Adressbuch auswählen"
        Private _TXT0020 As String = "Entscheider auswählen"
        ''' <summary>
        ''' Two lines after the getter. Its wording differs from TXT0113 only in the noun.
        ''' </summary>
        Private _TXT0021 As String = "Entscheider aus dem <CrLf> Outlook-Adressbuch auswählen"
        Private _TXT0022 As String = "Datumsauswahl"
        Private _TXT0023 As String = "Auswahl des Datums oder Datumsbereiches <CrLf> über den Jahreskalender"
        ''' <summary>
        ''' Follows the same title pattern as garnovexSMS TXT0010: module name plus a word, all
        ''' plain text.
        ''' </summary>
        Private _TXT0024 As String = "garnovexWorkflow - Konfiguration"
        Private _TXT0025 As String = "Aktionen"
        Private _TXT0026 As String = "Termin in den privaten Kalender eintragen"
        ''' <summary>
        ''' TXT0027 and TXT0028 are options with quoted words inside single quotes. The getter
        ''' leaves those quotes alone.
        ''' </summary>
        Private _TXT0027 As String = "bei Genehmigung den Termin auf 'Abwesend' ändern"
        Private _TXT0028 As String = "bei Ablehnung den Termin aus dem Kalender löschen"
        Private _TXT0029 As String = "Einstellungen"
        Private _TXT0030 As String = "Antrag/EMail als 'Wichtig' kennzeichnen"
        ''' <summary>
        ''' Together with TXT0032 this forms the phrase 'Erinnerung nach ... Wochentagen'. A
        ''' language that needs another word order must fit its wording into these two pieces.
        ''' </summary>
        Private _TXT0031 As String = "Erinnerung nach"
        ''' <summary>
        ''' The second half of the phrase begun by TXT0031. It is returned on one line.
        ''' </summary>
        Private _TXT0032 As String = "Wochentagen"
        Private _TXT0033 As String = "Antragsarten"
        Private _TXT0034 As String = "Textvorlage"
        Private _TXT0035 As String = "Konfiguration speichern"
        ''' <summary>
        ''' Two lines after the getter, split after 'durgeführt'. The word is returned as stored.
        ''' </summary>
        Private _TXT0036 As String = "Die Aktionen werden durgeführt <CrLf> wenn ein Antrag versendet wird."
        ''' <summary>
        ''' Reads as one line, an empty line, then two more lines.
        ''' </summary>
        Private _TXT0037 As String = "Die EMail erreicht den Empfänger mit dem Kennzeichen 'Wichtig'. <CrLf>  <CrLf> Ein Entscheider kann einmalig an den Antrag erinnert werden. <CrLf> 0 bedeutet das keine Erinnerung versendet wird."
        ''' <summary>
        ''' A single sentence with no marker. It is returned unchanged.
        ''' </summary>
        Private _TXT0038 As String = "Die Antragsarten werden aus einer Datei eingelesen."
        Private _TXT0039 As String = "Datei auswählen"
        ''' <summary>
        ''' Same shape as General TXT0024 and garnovexAbsence TXT0040. Only the file name differs,
        ''' and each key is separate.
        ''' </summary>
        Private _TXT0040 As String = "Öffnet den File-Browser zur <CrLf> Auswahl der Antragsarten-Datei."
        Private _TXT0041 As String = "Datei bearbeiten"
        ''' <summary>
        ''' Three lines after the getter, broken after 'Bearbeitung.' and after 'ist,'.
        ''' </summary>
        Private _TXT0042 As String = "Öffnet die Antragsarten-Datei zur Bearbeitung. <CrLf> Wenn noch keine Datei angegeben ist, <CrLf> dann wird die Datei vorher angelegt."
        ''' <summary>
        ''' Two lines after the getter, broken after 'neuen'.
        ''' </summary>
        Private _TXT0043 As String = "Die Textvorlage wird bei einem neuen <CrLf> Antrag im Bemerkungsfeld angezeigt."
        ''' <summary>
        ''' TXT0044 to TXT0046 are parallel prefixes ending in 'am'. None holds a token, so any date
        ''' shown with them is not part of these texts.
        ''' </summary>
        Private _TXT0044 As String = "beantragt am"
        Private _TXT0045 As String = "genehmigt am"
        Private _TXT0046 As String = "abgelehnt am"
        ''' <summary>
        ''' TXT0047 and TXT0048 are parallel sentences without a final stop. Each is returned as
        ''' stored.
        ''' </summary>
        Private _TXT0047 As String = "Ihr Antrag wurde genehmigt"
        Private _TXT0048 As String = "Ihr Antrag wurde abgelehnt"
        Private _TXT0049 As String = "Zeitraum"
        ''' <summary>
        ''' A single word. Since the getter adds nothing, an empty translation would return an empty
        ''' string here.
        ''' </summary>
        Private _TXT0050 As String = "keine"
        Private _TXT0051 As String = "die garnovexWorkflow-Entscheidung ansehen"
        Private _TXT0052 As String = "Antragshistorie"
        Private _TXT0053 As String = "eine garnovexWorkflow-Entscheidung treffen"
        Private _TXT0054 As String = "Antragsdaten"
        Private _TXT0055 As String = "bisherige Entscheider"
        Private _TXT0056 As String = "Entscheidung"
        ''' <summary>
        ''' TXT0057 and TXT0058 match the prefixes TXT0045 and TXT0046 without 'am'. They are
        ''' separate keys.
        ''' </summary>
        Private _TXT0057 As String = "genehmigt"
        Private _TXT0058 As String = "abgelehnt"
        Private _TXT0059 As String = "weiterer Entscheider"
        Private _TXT0060 As String = "Entscheidung senden"
        Private _TXT0061 As String = "Die Daten des Antrag in der Übersicht."
        ''' <summary>
        ''' Two lines after the getter, broken after 'diesem'.
        ''' </summary>
        Private _TXT0062 As String = "Eine Liste aller Personen die bisher an diesem <CrLf> Antrag eine Entscheidung getroffen haben."
        Private _TXT0063 As String = "Eine Entscheidung treffen <CrLf> und diese begründen."
        ''' <summary>
        ''' Three lines after the getter, broken after 'Entscheiders,' and after 'den'.
        ''' </summary>
        Private _TXT0064 As String = "Auswahl eines Entscheiders, <CrLf> der als nächstes über den <CrLf> Antrag entscheiden soll."
        Private _TXT0065 As String = "Sie haben keinen weiteren Entscheider angegeben"
        ''' <summary>
        ''' Same default as garnovexSMS TXT0030 and garnovexAbsence TXT0005. Each is translated
        ''' separately.
        ''' </summary>
        Private _TXT0066 As String = "ACHTUNG"
        Private _TXT0067 As String = "Die Entscheidung wurde erfolgreich versendet."
        Private _TXT0068 As String = "INFO"
        Private _TXT0069 As String = "Entscheidung/EMail als 'Wichtig' kennzeichnen"
        ''' <summary>
        ''' One line. The option text holds no marker.
        ''' </summary>
        Private _TXT0070 As String = "Bei Ablehnung keine weiteren Entscheider zulassen"
        Private _TXT0071 As String = "Markierung der entschiedenen Anträge/EMails"
        ''' <summary>
        ''' TXT0072 to TXT0074 are the choices under TXT0071. Each is a separate key with a
        ''' lower-case start.
        ''' </summary>
        Private _TXT0072 As String = "nicht markieren"
        Private _TXT0073 As String = "als erledigt markieren"
        Private _TXT0074 As String = "für Nachverfolgung markieren"
        Private _TXT0075 As String = "bei Genehmigung einen Termin im Kalender eintragen"
        Private _TXT0076 As String = "bei Genehmigung eine EMail versenden"
        Private _TXT0077 As String = "Markierungen"
        ''' <summary>
        ''' Reads as two lines, an empty line, then one more line.
        ''' </summary>
        Private _TXT0078 As String = "Die EMail erreicht den Empfänger mit dem Kennzeichen 'Wichtig'. <CrLf> Die Entscheidung wird direkt an den Antragsteller zurückgesendet. <CrLf>  <CrLf> Kennzeichen zur Markierung der EMail."
        ''' <summary>
        ''' Two lines after the getter, broken after 'können'.
        ''' </summary>
        Private _TXT0079 As String = "Bei genehmigten Anträgen ohne weiteren Entscheider können <CrLf> bestimmte Aktionen für jede Antragsart durchgeführt werden."
        ''' <summary>
        ''' TXT0080, TXT0082 and TXT0084 are action labels. The matching descriptions are TXT0081,
        ''' TXT0083 and TXT0085 for appointment actions, and TXT0086 to TXT0088 for mail actions.
        ''' </summary>
        Private _TXT0080 As String = "Hinzufügen"
        Private _TXT0081 As String = "Eine neue Termin-Aktion wird hinzugefügt <CrLf> und zur Bearbeitung geöffnet."
        Private _TXT0082 As String = "Bearbeiten"
        Private _TXT0083 As String = "Die markierte Termin-Aktion <CrLf> wird zur Bearbeitung geöffnet."
        Private _TXT0084 As String = "Entfernen"
        Private _TXT0085 As String = "Die markierte Termin-Aktion <CrLf> wird gelöscht."
        ''' <summary>
        ''' TXT0086 to TXT0088 mirror TXT0081, TXT0083 and TXT0085 with 'EMail' in place of
        ''' 'Termin'. Each is two lines after the getter.
        ''' </summary>
        Private _TXT0086 As String = "Eine neue EMail-Aktion wird hinzugefügt <CrLf> und zur Bearbeitung geöffnet."
        Private _TXT0087 As String = "Die markierte EMail-Aktion <CrLf> wird zur Bearbeitung geöffnet."
        Private _TXT0088 As String = "Die markierte EMail-Aktion <CrLf> wird gelöscht."
        Private _TXT0089 As String = "Outlook-Kalender"
        Private _TXT0090 As String = "Daten"
        Private _TXT0091 As String = "Empfänger (EMail)"
        Private _TXT0092 As String = "Empfänger (Name)"
        Private _TXT0093 As String = "Termin-Aktion - Konfiguration"
        Private _TXT0094 As String = "öffentlichen Kalender auswählen"
        Private _TXT0095 As String = "privaten Kalender auswählen"
        ''' <summary>
        ''' TXT0096 to TXT0098 are two lines each after the getter. Each has one marker.
        ''' </summary>
        Private _TXT0096 As String = "Bei welcher Antragsart soll <CrLf> ein Termin angelegt werden."
        Private _TXT0097 As String = "In welchem Kalender soll der <CrLf> Termin erstellt werden."
        Private _TXT0098 As String = "Schreibt die Antragsdaten als <CrLf> Text in den Termin."
        ''' <summary>
        ''' One line, no marker. It is returned as stored.
        ''' </summary>
        Private _TXT0099 As String = "Antragsdaten werden veröffentlicht"
        Private _TXT0100 As String = "Person auswählen"
        Private _TXT0101 As String = "Sie haben keinen Kalender ausgewählt."
        Private _TXT0102 As String = "Empfänger auswählen"
        Private _TXT0103 As String = "Empfänger"
        Private _TXT0104 As String = "Empfänger der über die Genehmigung <CrLf> des Antrages informiert werden soll."
        Private _TXT0105 As String = "EMail-Aktion - Konfiguration"
        ''' <summary>
        ''' Two lines after the getter, split after 'Tag'. The field names stay in single quotes.
        ''' </summary>
        Private _TXT0106 As String = "'DatumVon' und 'DatumBis' müssen auf den gleichen Tag <CrLf> fallen wenn eine Zeit angegeben wird."
        Private _TXT0107 As String = "Der Antrag wurde erfolgreich versendet."
        ''' <summary>
        ''' TXT0108 to TXT0112 are one-line validation messages. Some quote field names in single
        ''' quotes, and the getter changes none of them.
        ''' </summary>
        Private _TXT0108 As String = "Es muß ein 'Antragsteller' angegeben werden."
        Private _TXT0109 As String = "Es muß eine 'Antragsart' angegeben werden."
        Private _TXT0110 As String = "Das 'DatumVon' darf nicht größer als das 'DatumBis' sein."
        Private _TXT0111 As String = "Die 'ZeitBis' muß größer als die 'ZeitVon' sein."
        Private _TXT0112 As String = "Es muß ein Entscheider angegeben werden."
        Private _TXT0113 As String = "Empfänger aus dem <CrLf> Outlook-Adressbuch auswählen"
        ''' <summary>
        ''' The getter returns "%1" unchanged, so a translation must keep it.
        ''' </summary>
        Private _TXT0114 As String = "Dieser Antrag wurde bereits am %1 entschieden."
        ''' <summary>
        ''' TXT0115 and TXT0116 are paired options. Both are plain text.
        ''' </summary>
        Private _TXT0115 As String = "für alle Antragsarten"
        Private _TXT0116 As String = "je Antragsart"
        Private _TXT0117 As String = "Eine neue Textvorlage für eine Antragsart erstellen."
        Private _TXT0118 As String = "Löscht die markierte Textvorlage aus der Liste."
        Private _TXT0119 As String = "Die markierte Textvorlage zur Bearbeitung öffnen."
        Private _TXT0120 As String = "Bemerkungstext"
        Private _TXT0121 As String = "Textvorlage - Konfiguration"
        ''' <summary>
        ''' Two lines after the getter, split after 'Antrages'. The quoted 'Bemerkung' echoes
        ''' TXT0010.
        ''' </summary>
        Private _TXT0122 As String = "Text, der im Feld 'Bemerkung' des Antrages <CrLf> abhängig von der Antragsart angezeigt wird."
        ''' <summary>
        ''' A single word with no marker. It is returned unchanged.
        ''' </summary>
        Private _TXT0123 As String = "Anonym"
        Private _TXT0124 As String = "Termin"
        Private _TXT0125 As String = "im Kalender anonymisiert speichern"
        ''' <summary>
        ''' Three lines after the getter, broken after 'abgespeichert.' and after 'mehr'. The module
        ''' name in the text is plain text.
        ''' </summary>
        Private _TXT0126 As String = "Die Antragsart wird nicht abgespeichert. <CrLf> Dadurch kann der Termin nicht mehr <CrLf> durch garnovexAbsence ausgewertet werden."
        Private _TXT0127 As String = "Abwesend"
        ''' <summary>
        ''' The day count is plain text. Nothing in this class tracks a trial period.
        ''' </summary>
        Private _TXT0128 As String = "Die 120-Tage Test-Phase ist abgelaufen."
        Private _TXT0129 As String = "Info an"
        Private _TXT0130 As String = "Senden"

        ''' <summary>
        ''' Same read rule as Language_General.TXT0001: " &lt;CrLf&gt; " becomes CR LF, and the
        ''' setter stores raw text.
        ''' </summary>
        Public Property TXT0001 As String
            Get
                Return _TXT0001.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0001 = value
            End Set
        End Property
        ''' <summary>
        ''' Its element is TXT0002 inside garnovexWorkflow. It has the same name as the General and
        ''' SMS keys but is a different element.
        ''' </summary>
        Public Property TXT0002 As String
            Get
                ' Returns the stored label as is. The default has no marker.
                Return _TXT0002.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                ' The stored value is used by the next read and the next SaveXML. Nothing else is
                ' updated when it changes.
                _TXT0002 = value
            End Set
        End Property
        Public Property TXT0003 As String
            Get
                Return _TXT0003.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0003 = value
            End Set
        End Property
        Public Property TXT0004 As String
            Get
                Return _TXT0004.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0004 = value
            End Set
        End Property
        Public Property TXT0005 As String
            Get
                Return _TXT0005.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0005 = value
            End Set
        End Property
        Public Property TXT0006 As String
            Get
                Return _TXT0006.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0006 = value
            End Set
        End Property
        Public Property TXT0007 As String
            Get
                ' No marker in the default. A translation may add one to split the label.
                Return _TXT0007.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0007 = value
            End Set
        End Property
        Public Property TXT0008 As String
            Get
                Return _TXT0008.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0008 = value
            End Set
        End Property
        Public Property TXT0009 As String
            Get
                Return _TXT0009.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0009 = value
            End Set
        End Property
        Public Property TXT0010 As String
            Get
                Return _TXT0010.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0010 = value
            End Set
        End Property
        Public Property TXT0011 As String
            Get
                Return _TXT0011.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0011 = value
            End Set
        End Property
        Public Property TXT0012 As String
            Get
                Return _TXT0012.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0012 = value
            End Set
        End Property
        Public Property TXT0013 As String
            Get
                Return _TXT0013.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0013 = value
            End Set
        End Property
        Public Property TXT0014 As String
            Get
                ' Two lines for the default. Reading never changes the stored field.
                Return _TXT0014.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0014 = value
            End Set
        End Property
        Public Property TXT0015 As String
            Get
                Return _TXT0015.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0015 = value
            End Set
        End Property

        Public Property TXT0016 As String
            Get
                Return _TXT0016.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0016 = value
            End Set
        End Property
        Public Property TXT0017 As String
            Get
                Return _TXT0017.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0017 = value
            End Set
        End Property
        Public Property TXT0018 As String
            Get
                Return _TXT0018.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0018 = value
            End Set
        End Property
        Public Property TXT0019 As String
            Get
                Return _TXT0019.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0019 = value
            End Set
        End Property
        Public Property TXT0020 As String
            Get
                Return _TXT0020.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0020 = value
            End Set
        End Property
        Public Property TXT0021 As String
            Get
                ' Two lines for the default, split before the address book phrase.
                Return _TXT0021.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0021 = value
            End Set
        End Property
        Public Property TXT0022 As String
            Get
                Return _TXT0022.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0022 = value
            End Set
        End Property

        Public Property TXT0023 As String
            Get
                ' Two lines for the default, split after 'Datumsbereiches'.
                Return _TXT0023.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0023 = value
            End Set
        End Property
        Public Property TXT0024 As String
            Get
                Return _TXT0024.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0024 = value
            End Set
        End Property
        Public Property TXT0025 As String
            Get
                Return _TXT0025.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0025 = value
            End Set
        End Property
        Public Property TXT0026 As String
            Get
                Return _TXT0026.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0026 = value
            End Set
        End Property
        Public Property TXT0027 As String
            Get
                Return _TXT0027.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0027 = value
            End Set
        End Property
        Public Property TXT0028 As String
            Get
                Return _TXT0028.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0028 = value
            End Set
        End Property

        Public Property TXT0029 As String
            Get
                Return _TXT0029.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0029 = value
            End Set
        End Property
        Public Property TXT0030 As String
            Get
                ' Quoted words pass through unchanged. Only the framed marker is replaced.
                Return _TXT0030.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0030 = value
            End Set
        End Property
        Public Property TXT0031 As String
            Get
                ' First half of the phrase completed by TXT0032. It is returned on one line.
                Return _TXT0031.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0031 = value
            End Set
        End Property
        Public Property TXT0032 As String
            Get
                ' Second half of the phrase begun by TXT0031. It is returned on one line.
                Return _TXT0032.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0032 = value
            End Set
        End Property
        Public Property TXT0033 As String
            Get
                Return _TXT0033.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0033 = value
            End Set
        End Property
        Public Property TXT0034 As String
            Get
                Return _TXT0034.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0034 = value
            End Set
        End Property

        Public Property TXT0035 As String
            Get
                Return _TXT0035.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0035 = value
            End Set
        End Property
        Public Property TXT0036 As String
            Get
                Return _TXT0036.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0036 = value
            End Set
        End Property
        Public Property TXT0037 As String
            Get
                ' Traced on the default: each of the three markers becomes CR LF, and the doubled
                ' pair produces the empty line. The single quotes and the digit 0 stay as written.
                Return _TXT0037.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0037 = value
            End Set
        End Property
        Public Property TXT0038 As String
            Get
                Return _TXT0038.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0038 = value
            End Set
        End Property
        Public Property TXT0039 As String
            Get
                Return _TXT0039.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0039 = value
            End Set
        End Property

        Public Property TXT0040 As String
            Get
                Return _TXT0040.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0040 = value
            End Set
        End Property
        Public Property TXT0041 As String
            Get
                Return _TXT0041.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0041 = value
            End Set
        End Property
        Public Property TXT0042 As String
            Get
                ' Two markers give three lines for the default. The result is built anew on each
                ' read.
                Return _TXT0042.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0042 = value
            End Set
        End Property
        Public Property TXT0043 As String
            Get
                Return _TXT0043.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0043 = value
            End Set
        End Property
        Public Property TXT0044 As String
            Get
                ' Returns the prefix unchanged. Any date shown after it is added outside this
                ' class.
                Return _TXT0044.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0044 = value
            End Set
        End Property
        Public Property TXT0045 As String
            Get
                Return _TXT0045.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0045 = value
            End Set
        End Property

        Public Property TXT0046 As String
            Get
                Return _TXT0046.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0046 = value
            End Set
        End Property
        Public Property TXT0047 As String
            Get
                ' One line with no final stop. It is returned as stored.
                Return _TXT0047.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0047 = value
            End Set
        End Property
        Public Property TXT0048 As String
            Get
                Return _TXT0048.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0048 = value
            End Set
        End Property
        Public Property TXT0049 As String
            Get
                Return _TXT0049.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0049 = value
            End Set
        End Property
        Public Property TXT0050 As String
            Get
                ' A single word. An empty element in the file would make this return an empty
                ' string rather than the default.
                Return _TXT0050.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0050 = value
            End Set
        End Property

        Public Property TXT0051 As String
            Get
                Return _TXT0051.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0051 = value
            End Set
        End Property
        Public Property TXT0052 As String
            Get
                Return _TXT0052.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0052 = value
            End Set
        End Property
        Public Property TXT0053 As String
            Get
                Return _TXT0053.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0053 = value
            End Set
        End Property
        Public Property TXT0054 As String
            Get
                Return _TXT0054.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0054 = value
            End Set
        End Property
        Public Property TXT0055 As String
            Get
                Return _TXT0055.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0055 = value
            End Set
        End Property

        Public Property TXT0056 As String
            Get
                Return _TXT0056.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0056 = value
            End Set
        End Property
        Public Property TXT0057 As String
            Get
                ' Returns the word as stored. Its pairing with TXT0045 exists only in the wording.
                Return _TXT0057.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0057 = value
            End Set
        End Property
        Public Property TXT0058 As String
            Get
                Return _TXT0058.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0058 = value
            End Set
        End Property
        Public Property TXT0059 As String
            Get
                Return _TXT0059.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0059 = value
            End Set
        End Property
        Public Property TXT0060 As String
            Get
                Return _TXT0060.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0060 = value
            End Set
        End Property
        Public Property TXT0061 As String
            Get
                Return _TXT0061.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0061 = value
            End Set
        End Property
        Public Property TXT0062 As String
            Get
                Return _TXT0062.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0062 = value
            End Set
        End Property

        Public Property TXT0063 As String
            Get
                Return _TXT0063.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0063 = value
            End Set
        End Property
        Public Property TXT0064 As String
            Get
                Return _TXT0064.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0064 = value
            End Set
        End Property
        Public Property TXT0065 As String
            Get
                Return _TXT0065.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0065 = value
            End Set
        End Property
        Public Property TXT0066 As String
            Get
                Return _TXT0066.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0066 = value
            End Set
        End Property
        Public Property TXT0067 As String
            Get
                ' One-line message. It is returned unchanged.
                Return _TXT0067.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0067 = value
            End Set
        End Property
        Public Property TXT0068 As String
            Get
                Return _TXT0068.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0068 = value
            End Set
        End Property

        Public Property TXT0069 As String
            Get
                Return _TXT0069.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0069 = value
            End Set
        End Property
        Public Property TXT0070 As String
            Get
                Return _TXT0070.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0070 = value
            End Set
        End Property
        Public Property TXT0071 As String
            Get
                Return _TXT0071.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0071 = value
            End Set
        End Property
        Public Property TXT0072 As String
            Get
                Return _TXT0072.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0072 = value
            End Set
        End Property
        Public Property TXT0073 As String
            Get
                Return _TXT0073.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0073 = value
            End Set
        End Property

        Public Property TXT0074 As String
            Get
                Return _TXT0074.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0074 = value
            End Set
        End Property
        Public Property TXT0075 As String
            Get
                Return _TXT0075.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0075 = value
            End Set
        End Property
        Public Property TXT0076 As String
            Get
                Return _TXT0076.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0076 = value
            End Set
        End Property
        Public Property TXT0077 As String
            Get
                Return _TXT0077.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0077 = value
            End Set
        End Property
        Public Property TXT0078 As String
            Get
                ' Three markers give two lines, an empty line and one more line. The quoted
                ' 'Wichtig' stays in single quotes.
                Return _TXT0078.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0078 = value
            End Set
        End Property
        Public Property TXT0079 As String
            Get
                Return _TXT0079.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0079 = value
            End Set
        End Property

        Public Property TXT0080 As String
            Get
                ' A single word, returned unchanged. It matches no other key in code.
                Return _TXT0080.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0080 = value
            End Set
        End Property
        Public Property TXT0081 As String
            Get
                Return _TXT0081.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0081 = value
            End Set
        End Property
        Public Property TXT0082 As String
            Get
                Return _TXT0082.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0082 = value
            End Set
        End Property
        Public Property TXT0083 As String
            Get
                Return _TXT0083.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0083 = value
            End Set
        End Property
        Public Property TXT0084 As String
            Get
                Return _TXT0084.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0084 = value
            End Set
        End Property
        Public Property TXT0085 As String
            Get
                Return _TXT0085.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0085 = value
            End Set
        End Property

        Public Property TXT0086 As String
            Get
                Return _TXT0086.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0086 = value
            End Set
        End Property
        Public Property TXT0087 As String
            Get
                Return _TXT0087.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0087 = value
            End Set
        End Property
        Public Property TXT0088 As String
            Get
                Return _TXT0088.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0088 = value
            End Set
        End Property
        Public Property TXT0089 As String
            Get
                ' Returned as stored. The default has no marker.
                Return _TXT0089.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0089 = value
            End Set
        End Property
        Public Property TXT0090 As String
            Get
                Return _TXT0090.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0090 = value
            End Set
        End Property
        Public Property TXT0091 As String
            Get
                Return _TXT0091.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0091 = value
            End Set
        End Property

        Public Property TXT0092 As String
            Get
                Return _TXT0092.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0092 = value
            End Set
        End Property
        Public Property TXT0093 As String
            Get
                Return _TXT0093.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0093 = value
            End Set
        End Property
        Public Property TXT0094 As String
            Get
                Return _TXT0094.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0094 = value
            End Set
        End Property
        Public Property TXT0095 As String
            Get
                Return _TXT0095.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0095 = value
            End Set
        End Property
        Public Property TXT0096 As String
            Get
                Return _TXT0096.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0096 = value
            End Set
        End Property
        Public Property TXT0097 As String
            Get
                Return _TXT0097.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0097 = value
            End Set
        End Property

        Public Property TXT0098 As String
            Get
                Return _TXT0098.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0098 = value
            End Set
        End Property
        Public Property TXT0099 As String
            Get
                Return _TXT0099.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0099 = value
            End Set
        End Property
        Public Property TXT0100 As String
            Get
                Return _TXT0100.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0100 = value
            End Set
        End Property
        Public Property TXT0101 As String
            Get
                ' A one-line message. Its close wording to garnovexAbsence TXT0025 does not link
                ' the two keys.
                Return _TXT0101.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0101 = value
            End Set
        End Property
        Public Property TXT0102 As String
            Get
                Return _TXT0102.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0102 = value
            End Set
        End Property
        Public Property TXT0103 As String
            Get
                Return _TXT0103.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0103 = value
            End Set
        End Property

        Public Property TXT0104 As String
            Get
                Return _TXT0104.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0104 = value
            End Set
        End Property
        Public Property TXT0105 As String
            Get
                Return _TXT0105.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0105 = value
            End Set
        End Property
        Public Property TXT0106 As String
            Get
                ' Two lines for the default. The quoted field names pass through unchanged.
                Return _TXT0106.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0106 = value
            End Set
        End Property
        Public Property TXT0107 As String
            Get
                Return _TXT0107.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0107 = value
            End Set
        End Property
        Public Property TXT0108 As String
            Get
                Return _TXT0108.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0108 = value
            End Set
        End Property
        Public Property TXT0109 As String
            Get
                Return _TXT0109.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0109 = value
            End Set
        End Property

        Public Property TXT0110 As String
            Get
                Return _TXT0110.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0110 = value
            End Set
        End Property
        Public Property TXT0111 As String
            Get
                Return _TXT0111.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0111 = value
            End Set
        End Property
        Public Property TXT0112 As String
            Get
                Return _TXT0112.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0112 = value
            End Set
        End Property
        Public Property TXT0113 As String
            Get
                Return _TXT0113.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0113 = value
            End Set
        End Property
        Public Property TXT0114 As String
            Get
                ' '%1' is outside any marker and reaches the caller as written.
                Return _TXT0114.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0114 = value
            End Set
        End Property
        Public Property TXT0115 As String
            Get
                ' Returns the option text as stored. It has no marker.
                Return _TXT0115.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0115 = value
            End Set
        End Property

        Public Property TXT0116 As String
            Get
                Return _TXT0116.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0116 = value
            End Set
        End Property
        Public Property TXT0117 As String
            Get
                Return _TXT0117.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0117 = value
            End Set
        End Property

        Public Property TXT0118 As String
            Get
                Return _TXT0118.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0118 = value
            End Set
        End Property
        Public Property TXT0119 As String
            Get
                Return _TXT0119.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0119 = value
            End Set
        End Property
        Public Property TXT0120 As String
            Get
                Return _TXT0120.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0120 = value
            End Set
        End Property
        Public Property TXT0121 As String
            Get
                Return _TXT0121.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0121 = value
            End Set
        End Property

        Public Property TXT0122 As String
            Get
                Return _TXT0122.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0122 = value
            End Set
        End Property
        Public Property TXT0123 As String
            Get
                Return _TXT0123.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0123 = value
            End Set
        End Property
        Public Property TXT0124 As String
            Get
                ' A single word, returned unchanged.
                Return _TXT0124.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0124 = value
            End Set
        End Property
        Public Property TXT0125 As String
            Get
                Return _TXT0125.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0125 = value
            End Set
        End Property
        Public Property TXT0126 As String
            Get
                ' Three lines for the default, broken after 'abgespeichert.' and after 'mehr'.
                Return _TXT0126.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0126 = value
            End Set
        End Property
        Public Property TXT0127 As String
            Get
                Return _TXT0127.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0127 = value
            End Set
        End Property
        Public Property TXT0128 As String
            Get
                ' One line. The day count inside it is plain text.
                Return _TXT0128.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0128 = value
            End Set
        End Property

    End Class
#End Region

#Region "garnovexAbsence"
    ''' <summary>
    ''' Texts of the absence planning module, stored under the garnovexAbsence element.
    ''' </summary>
    <Serializable()>
    Public Class Language_garnovexAbsence
        ''' <summary>
        ''' German defaults, kept for any element a language file leaves out.
        ''' </summary>
        Private _TXT0001 As String = "Abwesenheit"
        ''' <summary>
        ''' Same default as TXT0019. The two keys are independent.
        ''' </summary>
        Private _TXT0002 As String = "Kalender"
        ''' <summary>
        ''' Same default as TXT0021. TXT0022 uses the word inside a full sentence.
        ''' </summary>
        Private _TXT0003 As String = "Urlaubsrelevant"
        ''' <summary>
        ''' The getter returns "%1" unchanged, so a translation must keep it.
        ''' </summary>
        Private _TXT0004 As String = "Der Wert '%1' ist nicht gültig. Er hat nicht das richtige Format oder er läst sich nicht in das richtige Format konvertieren."
        Private _TXT0005 As String = "ACHTUNG"
        ''' <summary>
        ''' The same word is also TXT0028 and TXT0057 in this section. Each key can be translated
        ''' separately.
        ''' </summary>
        Private _TXT0006 As String = "Mitarbeiter"
        Private _TXT0007 As String = "PersNr"
        Private _TXT0008 As String = "Abteilung"
        Private _TXT0009 As String = "Aktiv"
        ''' <summary>
        ''' TXT0010 and TXT0011 are adjective phrases with a lower-case start. garnovexWorkflow
        ''' TXT0094 and TXT0095 use the same words in another grammatical form.
        ''' </summary>
        Private _TXT0010 As String = "öffentlicher Kalender"
        Private _TXT0011 As String = "privater Kalender"
        Private _TXT0012 As String = "Abwesenheits-Anzeige - Konfiguration"
        Private _TXT0013 As String = "Abwesenheits-Anzeige-Design"
        ''' <summary>
        ''' TXT0014 to TXT0017 label the design settings grouped under TXT0013. Each is plain text.
        ''' </summary>
        Private _TXT0014 As String = "Textfarbe"
        Private _TXT0015 As String = "Hintergrundfarbe"
        Private _TXT0016 As String = "Rahmenfarbe"
        Private _TXT0017 As String = "Rahmenbreite"
        ''' <summary>
        ''' Two lines after the getter, split after 'angezeigt'.
        ''' </summary>
        Private _TXT0018 As String = "Festlegen wie die Abwesenheit angezeigt <CrLf> werden soll."
        Private _TXT0019 As String = "Kalender"
        ''' <summary>
        ''' Three lines after the getter, broken after 'vorhandenen' and after 'Abwesenheiten'.
        ''' </summary>
        Private _TXT0020 As String = "Angabe des Kalenders aus dem die vorhandenen <CrLf> Abwesenheiten gelesen und neue Abwesenheiten <CrLf> gespeichert werden sollen."
        Private _TXT0021 As String = "Urlaubsrelevant"
        ''' <summary>
        ''' A full sentence that uses the word of TXT0003 and TXT0021. It is returned on one line.
        ''' </summary>
        Private _TXT0022 As String = "Abwesenheit ist Urlaubsrelevant."
        ''' <summary>
        ''' Three markers give four lines, broken after 'berechnet', 'eine' and 'einbezogen'.
        ''' </summary>
        Private _TXT0023 As String = "Damit der Urlaub/Resturlaub korrekt berechnet <CrLf> werden kann, mus angegeben werden, ob eine <CrLf> Abwesenheit in die Berechnung mit einbezogen <CrLf> werden soll."
        Private _TXT0024 As String = "Speichern"
        ''' <summary>
        ''' Close in wording to garnovexWorkflow TXT0101. The two are separate keys.
        ''' </summary>
        Private _TXT0025 As String = "Es wurde kein Kalender ausgewählt."
        Private _TXT0026 As String = "Mitarbeiter auswählen"
        Private _TXT0027 As String = "garnovexAbsence - Konfiguration"
        Private _TXT0028 As String = "Mitarbeiter"
        Private _TXT0029 As String = "Konfiguration speichern"
        ''' <summary>
        ''' TXT0030 to TXT0032 describe delete, add and edit for the employee list. Each is one
        ''' line.
        ''' </summary>
        Private _TXT0030 As String = "Markierten Mitarbeiter löschen."
        Private _TXT0031 As String = "Neuen Mitarbeiter hinzufügen."
        Private _TXT0032 As String = "Markierten Mitarbeiter bearbeiten."
        ''' <summary>
        ''' Three lines after the getter, broken after 'verwaltet' and after 'Mitarbeiterliste'.
        ''' </summary>
        Private _TXT0033 As String = "Mitarbeiter die mit garnovexAbsence verwaltet <CrLf> werden sollen, müssen in der Mitarbeiterliste <CrLf> aufgeführt sein."
        Private _TXT0034 As String = "Abwesenheiten"
        Private _TXT0035 As String = "Allgemeines"
        Private _TXT0036 As String = "Mitarbeiterliste"
        Private _TXT0037 As String = "Abwesenheiten-Datei"
        Private _TXT0038 As String = "Abwesenheiten-Definition"
        ''' <summary>
        ''' A long single line. Because it holds no marker, any line break would have to be added
        ''' with a framed marker in the language file.
        ''' </summary>
        Private _TXT0039 As String = "garnovexAbsence benutzt die Antragsarten-Datei von garnovexWorkflow zur Definition von Abwesenheiten"
        ''' <summary>
        ''' Same shape as General TXT0024 and garnovexWorkflow TXT0040, naming the absence file.
        ''' </summary>
        Private _TXT0040 As String = "Öffnet den File-Browser zur <CrLf> Auswahl der Abwesenheiten-Datei."
        Private _TXT0041 As String = "Öffnet die Abwesenheiten-Datei zur Bearbeitung."
        ''' <summary>
        ''' Three lines after the getter, broken after 'alle' and after 'garnovexAbsence'.
        ''' </summary>
        Private _TXT0042 As String = "In der Abwesenheiten-Datei werden alle <CrLf> Abwesenheiten definiert, die durch garnovexAbsence <CrLf> angezeigt und ausgewertet werden."
        Private _TXT0043 As String = "Aktualisiert die Abwesenheiten-Definition, <CrLf> nachdem die Abwesenheiten-Datei bearbeitet wurde."
        Private _TXT0044 As String = "Markierte Abwesenheit konfigurieren."
        Private _TXT0045 As String = "Es kann jede in der Abwesenheiten-Datei <CrLf> definierte Abwesenheit konfiguriert werden."
        Private _TXT0046 As String = "Anzeige-Einstellungen"
        ''' <summary>
        ''' TXT0047 to TXT0049 start with '... '. The getter keeps that prefix because only the
        ''' framed marker is replaced.
        ''' </summary>
        Private _TXT0047 As String = "... Mitarbeiter werden beim öffnen von garnovexAbsence angezeigt"
        Private _TXT0048 As String = "... Tage vor dem aktuellen Datum beginnt die Anzeige beim öffnen von garnovexAbsende"
        Private _TXT0049 As String = "... Tages-Intervall beim Vor- bzw. Zurückschalten des Anzeigebereiches"
        Private _TXT0050 As String = "Statistikberechnung bis Jahresende"
        Private _TXT0051 As String = "zeige und verarbeite auch Termine von garnovexWorkflow"
        ''' <summary>
        ''' A long one-line label with no marker.
        ''' </summary>
        Private _TXT0052 As String = "Verzeichnis-Pfad für die Speicherung der Jahres- und Zwischenabschlüsse"
        ''' <summary>
        ''' Two lines after the getter, split after 'zur'.
        ''' </summary>
        Private _TXT0053 As String = "Öffnet den Folder-Browser zur <CrLf> Auswahl des Speicherpfades."
        Private _TXT0054 As String = "Einstellungen die bei der Arbeit mit garnovexAbsence <CrLf> als Standard angesehen werden sollen."
        Private _TXT0055 As String = "Speicherpfad"
        Private _TXT0056 As String = "Abwesenheit anlegen/bearbeiten"
        Private _TXT0057 As String = "Mitarbeiter"
        ''' <summary>
        ''' TXT0058 and TXT0059 are short range labels. Each is returned as stored.
        ''' </summary>
        Private _TXT0058 As String = "Von"
        Private _TXT0059 As String = "Bis"
        Private _TXT0060 As String = "Bemerkung"
        Private _TXT0061 As String = "Zeit angeben"
        Private _TXT0062 As String = "Löschen"
        ''' <summary>
        ''' TXT0063 names the date fields without quotes, while TXT0064 puts them in single quotes.
        ''' The getter changes neither.
        ''' </summary>
        Private _TXT0063 As String = "DatumVon ist größer als das DatumBis"
        Private _TXT0064 As String = "Bei der Angabe von Zeiten muß der Tag beim 'DatumVon' das selbe wie beim 'DatumBis' sein."
        ''' <summary>
        ''' A long message on one line. Any wrapping would need framed markers.
        ''' </summary>
        Private _TXT0065 As String = "In der Konfiguration wurde für diese Abwesenheit kein zugehöriger Kalender definiert. Deswegen kann diese Abwesenheit nicht gespeichert werden."
        Private _TXT0066 As String = "Es wurde kein Mitarbeiter angegeben."
        Private _TXT0067 As String = "Es wurde keine Abwesenheit angegeben."
        Private _TXT0068 As String = "Korrekturbuchung anlegen/bearbeiten"
        Private _TXT0069 As String = "Datum"
        Private _TXT0070 As String = "Korrekturwert"
        Private _TXT0071 As String = "angelegt von"
        Private _TXT0072 As String = "angelegt am"
        Private _TXT0073 As String = "Mitarbeiter - Konfiguration"
        Private _TXT0074 As String = "Status"
        ''' <summary>
        ''' TXT0075 is a status option. TXT0077 to TXT0079 are filter choices, each a separate key.
        ''' </summary>
        Private _TXT0075 As String = "aktiver Mitarbeiter"
        ''' <summary>
        ''' Two lines after the getter, split before the address book phrase.
        ''' </summary>
        Private _TXT0076 As String = "Mitarbeiter aus dem <CrLf> Outlook-Adressbuch auswählen"
        ''' <summary>
        ''' TXT0077 and TXT0078 are parallel filter texts. TXT0079 covers both.
        ''' </summary>
        Private _TXT0077 As String = "nur aktive Mitarbeiter"
        Private _TXT0078 As String = "nur inaktive Mitarbeiter"
        Private _TXT0079 As String = "alle Mitarbeiter"
        Private _TXT0080 As String = "neue Abwesenheit anlegen"
        Private _TXT0081 As String = "Kalender anzeigen"
        Private _TXT0082 As String = "Statistik anzeigen"
        Private _TXT0083 As String = "Filter einblenden"
        Private _TXT0084 As String = "Konfiguration"
        Private _TXT0085 As String = "Ansicht aktualisieren"
        Private _TXT0086 As String = "Verwaltung einblenden"
        Private _TXT0087 As String = "Exportieren/Drucken"
        Private _TXT0088 As String = "Statistik abschließen"
        Private _TXT0089 As String = "markierten Abschluß löschen"
        Private _TXT0090 As String = "neue Korrektur anlegen"
        ''' <summary>
        ''' TXT0091 and TXT0092 act on the marked correction. Both are one line.
        ''' </summary>
        Private _TXT0091 As String = "markierte Korrektur löschen"
        Private _TXT0092 As String = "markierte Korrektur bearbeiten"
        Private _TXT0093 As String = "Dieser Abschluss kann nicht gelöscht werden."
        ''' <summary>
        ''' Has no space before the question mark, while garnovexTimeCatcher TXT0022 has one. Each
        ''' text is returned exactly as stored.
        ''' </summary>
        Private _TXT0094 As String = "Wirklich löschen?"
        Private _TXT0095 As String = "Statistik"
        Private _TXT0096 As String = "Mitarbeiter (PersNr)"
        ''' <summary>
        ''' TXT0097 to TXT0101 are statistics labels. Each is plain text.
        ''' </summary>
        Private _TXT0097 As String = "Tagesarbeitszeit"
        Private _TXT0098 As String = "Jahresurlaub"
        Private _TXT0099 As String = "Resturlaub"
        Private _TXT0100 As String = "Urlaub genommen"
        Private _TXT0101 As String = "Urlaub verbleibend"
        Private _TXT0102 As String = "Abschlüsse"
        Private _TXT0103 As String = "Korrekturen"
        Private _TXT0104 As String = "Die Statistik wird geladen und angezeigt."
        Private _TXT0105 As String = "Die Abwesenheiten werden geladen und angezeigt."
        Private _TXT0106 As String = "Einen Moment bitte ..."
        Private _TXT0107 As String = "Der Testzeitraum ist abgelaufen."
        Private _TXT0108 As String = "Sie besitzen keine gültige Lizenz."
        Private _TXT0109 As String = "Sie verwalten mehr Mitarbeiter wie laut Lizenz erlaubt sind."
        ''' <summary>
        ''' The getter returns "%1" unchanged, so a translation must keep it.
        ''' </summary>
        Private _TXT0110 As String = "Es werden nur %1 Mitarbeiter angezeigt."
        ''' <summary>
        ''' Ends with a colon and reads as a lead-in to TXT0112 and TXT0113. The three are separate
        ''' keys, so joining them is left to their reader.
        ''' </summary>
        Private _TXT0111 As String = "Das Abschließen der Statistik hat folgende Auswirkung:"
        ''' <summary>
        ''' A long paragraph on one line with no marker. It is returned exactly as stored.
        ''' </summary>
        Private _TXT0112 As String = "Die Mitarbeiter-Daten (Tagesarbeitszeit, Jahres- und Resturlaub) werden archiviert. Ein neuer Statistikzeitraum wird angelegt, in den die Mitarbeiter-Daten automatisch übertragen werden. Der abgeschlossene Statistikzeitraum kann nachträglich noch aktualisiert werden, allerdings werden die Mitarbeiter-Daten nicht mehr in den nachfolgenden bzw. aktuellen Statistikzeitraum übernommen."
        Private _TXT0113 As String = "Das Löschen eines abgeschlossenen Statistikzeitraumes ist möglich, doch wird anschließend eine manuelle Überarbeitung der Mitarbeiter-Daten nötig sein."
        ''' <summary>
        ''' A one-line question. It is returned unchanged.
        ''' </summary>
        Private _TXT0114 As String = "Wirklich die Statistik abschließen?"
        Private _TXT0115 As String = "Abwesenheiten verwalten"
        Private _TXT0116 As String = "Team"
        ''' <summary>
        ''' TXT0117 and TXT0118 share the compound 'TeamName'. Each is a separate key.
        ''' </summary>
        Private _TXT0117 As String = "TeamName"
        Private _TXT0118 As String = "TeamName - Konfiguration"
        ''' <summary>
        ''' Two lines after the getter, split after 'an'.
        ''' </summary>
        Private _TXT0119 As String = "Legen Sie ein neues Team an <CrLf> oder bearbeiten sie das markierte."
        ''' <summary>
        ''' TXT0120 and TXT0121 are mirror messages of two lines each. Each is split after its first
        ''' sentence.
        ''' </summary>
        Private _TXT0120 As String = "Dieser TeamName kann nicht verwendet werden. <CrLf> Er wird bereits als AbteilungName benutzt."
        Private _TXT0121 As String = "Dieser AbteilungsName kann nicht verwendet werden. <CrLf> Er wird bereits als TeamName benutzt."
        Private _TXT0122 As String = "Datenspeicher"
        Private _TXT0123 As String = "Outlook-Kalender (bei vielen Mitarbeitern und großen Auswertungszeiträumen sehr langsam)"
        Private _TXT0124 As String = "MS-SQL Server"
        ''' <summary>
        ''' Same default as garnovexTimeCatcher TXT0039. Each section keeps its own copy.
        ''' </summary>
        Private _TXT0125 As String = "Verbindungszeichenfolge"
        Private _TXT0126 As String = "Test"
        ''' <summary>
        ''' The match takes only one of the two spaces before the placeholder, so the first line
        ''' ends with a space: "Datenmengen  &lt;CrLf&gt; in" reads "Datenmengen ", CR LF, "in". The
        ''' space after the last sentence is kept as well.
        ''' </summary>
        Private _TXT0127 As String = "Hier können Sie angeben wo die Daten gespeichert werden sollen. <CrLf> Beachten Sie aber das sich das Speichern großer Datenmengen  <CrLf> in Outlook-Kalender negativ auf die Performance auswirkt. "
        Private _TXT0128 As String = "gehe zu Datum ..."
        ''' <summary>
        ''' A short phrase with a lower-case start. It is returned as stored.
        ''' </summary>
        Private _TXT0129 As String = "kein Mitarbeiter"
        ''' <summary>
        ''' One line, no marker.
        ''' </summary>
        Private _TXT0130 As String = "auch anonymen Termin erstellen"
        ''' <summary>
        ''' Day abbreviations from Monday through Sunday, continuing to TXT0137 and repeated
        ''' together in TXT0138.
        ''' </summary>
        Private _TXT0131 As String = "Mo"
        Private _TXT0132 As String = "Di"
        Private _TXT0133 As String = "Mi"
        Private _TXT0134 As String = "Do"
        Private _TXT0135 As String = "Fr"
        Private _TXT0136 As String = "Sa"
        Private _TXT0137 As String = "So"
        ''' <summary>
        ''' Holds the seven abbreviations of TXT0131 to TXT0137, Monday first, separated by commas
        ''' without spaces. A translation should change both places alike.
        ''' </summary>
        Private _TXT0138 As String = "Mo,Di,Mi,Do,Fr,Sa,So"
        Private _TXT0139 As String = "Arbeitstage"

        ''' <summary>
        ''' Same read rule as Language_General.TXT0001: " &lt;CrLf&gt; " becomes CR LF, and the
        ''' setter stores raw text.
        ''' </summary>
        Public Property TXT0001 As String
            Get
                Return _TXT0001.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0001 = value
            End Set
        End Property
        ''' <summary>
        ''' The element for this text is TXT0002 inside garnovexAbsence. Its name follows the
        ''' property.
        ''' </summary>
        Public Property TXT0002 As String
            Get
                Return _TXT0002.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0002 = value
            End Set
        End Property
        Public Property TXT0003 As String
            Get
                Return _TXT0003.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0003 = value
            End Set
        End Property
        Public Property TXT0004 As String
            Get
                ' '%1' is not touched. The quotes around it stay in the returned text.
                Return _TXT0004.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0004 = value
            End Set
        End Property
        Public Property TXT0005 As String
            Get
                Return _TXT0005.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0005 = value
            End Set
        End Property
        Public Property TXT0006 As String
            Get
                Return _TXT0006.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0006 = value
            End Set
        End Property
        Public Property TXT0007 As String
            Get
                Return _TXT0007.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0007 = value
            End Set
        End Property
        Public Property TXT0008 As String
            Get
                Return _TXT0008.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0008 = value
            End Set
        End Property
        Public Property TXT0009 As String
            Get
                Return _TXT0009.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0009 = value
            End Set
        End Property
        Public Property TXT0010 As String
            Get
                Return _TXT0010.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0010 = value
            End Set
        End Property
        Public Property TXT0011 As String
            Get
                Return _TXT0011.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0011 = value
            End Set
        End Property
        Public Property TXT0012 As String
            Get
                Return _TXT0012.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0012 = value
            End Set
        End Property
        Public Property TXT0013 As String
            Get
                Return _TXT0013.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0013 = value
            End Set
        End Property
        Public Property TXT0014 As String
            Get
                Return _TXT0014.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0014 = value
            End Set
        End Property
        Public Property TXT0015 As String
            Get
                Return _TXT0015.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0015 = value
            End Set
        End Property

        Public Property TXT0016 As String
            Get
                Return _TXT0016.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0016 = value
            End Set
        End Property
        Public Property TXT0017 As String
            Get
                Return _TXT0017.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0017 = value
            End Set
        End Property
        Public Property TXT0018 As String
            Get
                ' Two lines for the default. The stored field keeps the marker.
                Return _TXT0018.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0018 = value
            End Set
        End Property
        Public Property TXT0019 As String
            Get
                Return _TXT0019.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0019 = value
            End Set
        End Property
        Public Property TXT0020 As String
            Get
                ' Three lines for the default. Each of the two markers becomes one CR LF.
                Return _TXT0020.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0020 = value
            End Set
        End Property
        Public Property TXT0021 As String
            Get
                Return _TXT0021.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0021 = value
            End Set
        End Property
        Public Property TXT0022 As String
            Get
                Return _TXT0022.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0022 = value
            End Set
        End Property

        Public Property TXT0023 As String
            Get
                ' Four lines for the default, from three markers replaced left to right.
                Return _TXT0023.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0023 = value
            End Set
        End Property
        Public Property TXT0024 As String
            Get
                Return _TXT0024.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0024 = value
            End Set
        End Property
        Public Property TXT0025 As String
            Get
                Return _TXT0025.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0025 = value
            End Set
        End Property
        Public Property TXT0026 As String
            Get
                Return _TXT0026.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0026 = value
            End Set
        End Property
        Public Property TXT0027 As String
            Get
                Return _TXT0027.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0027 = value
            End Set
        End Property
        Public Property TXT0028 As String
            Get
                Return _TXT0028.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0028 = value
            End Set
        End Property

        Public Property TXT0029 As String
            Get
                Return _TXT0029.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0029 = value
            End Set
        End Property
        Public Property TXT0030 As String
            Get
                Return _TXT0030.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0030 = value
            End Set
        End Property
        Public Property TXT0031 As String
            Get
                Return _TXT0031.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0031 = value
            End Set
        End Property
        Public Property TXT0032 As String
            Get
                Return _TXT0032.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0032 = value
            End Set
        End Property
        Public Property TXT0033 As String
            Get
                ' Three lines for the default. Reading never alters the field.
                Return _TXT0033.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0033 = value
            End Set
        End Property
        Public Property TXT0034 As String
            Get
                Return _TXT0034.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0034 = value
            End Set
        End Property

        Public Property TXT0035 As String
            Get
                Return _TXT0035.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0035 = value
            End Set
        End Property
        Public Property TXT0036 As String
            Get
                Return _TXT0036.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0036 = value
            End Set
        End Property
        Public Property TXT0037 As String
            Get
                Return _TXT0037.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0037 = value
            End Set
        End Property
        Public Property TXT0038 As String
            Get
                Return _TXT0038.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0038 = value
            End Set
        End Property
        Public Property TXT0039 As String
            Get
                Return _TXT0039.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0039 = value
            End Set
        End Property

        Public Property TXT0040 As String
            Get
                Return _TXT0040.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0040 = value
            End Set
        End Property
        Public Property TXT0041 As String
            Get
                Return _TXT0041.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0041 = value
            End Set
        End Property
        Public Property TXT0042 As String
            Get
                ' Three lines for the default, with the module name kept as plain text.
                Return _TXT0042.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0042 = value
            End Set
        End Property
        Public Property TXT0043 As String
            Get
                Return _TXT0043.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0043 = value
            End Set
        End Property
        Public Property TXT0044 As String
            Get
                Return _TXT0044.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0044 = value
            End Set
        End Property
        Public Property TXT0045 As String
            Get
                Return _TXT0045.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0045 = value
            End Set
        End Property

        Public Property TXT0046 As String
            Get
                Return _TXT0046.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0046 = value
            End Set
        End Property
        Public Property TXT0047 As String
            Get
                ' Keeps the leading '... ' and returns the sentence on one line.
                Return _TXT0047.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0047 = value
            End Set
        End Property
        Public Property TXT0048 As String
            Get
                Return _TXT0048.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0048 = value
            End Set
        End Property
        Public Property TXT0049 As String
            Get
                Return _TXT0049.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0049 = value
            End Set
        End Property
        Public Property TXT0050 As String
            Get
                Return _TXT0050.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0050 = value
            End Set
        End Property

        Public Property TXT0051 As String
            Get
                Return _TXT0051.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0051 = value
            End Set
        End Property
        Public Property TXT0052 As String
            Get
                Return _TXT0052.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0052 = value
            End Set
        End Property
        Public Property TXT0053 As String
            Get
                Return _TXT0053.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0053 = value
            End Set
        End Property
        Public Property TXT0054 As String
            Get
                Return _TXT0054.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0054 = value
            End Set
        End Property
        Public Property TXT0055 As String
            Get
                Return _TXT0055.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0055 = value
            End Set
        End Property

        Public Property TXT0056 As String
            Get
                Return _TXT0056.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0056 = value
            End Set
        End Property
        Public Property TXT0057 As String
            Get
                Return _TXT0057.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0057 = value
            End Set
        End Property
        Public Property TXT0058 As String
            Get
                Return _TXT0058.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0058 = value
            End Set
        End Property
        Public Property TXT0059 As String
            Get
                Return _TXT0059.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0059 = value
            End Set
        End Property
        Public Property TXT0060 As String
            Get
                Return _TXT0060.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0060 = value
            End Set
        End Property
        Public Property TXT0061 As String
            Get
                Return _TXT0061.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0061 = value
            End Set
        End Property
        Public Property TXT0062 As String
            Get
                Return _TXT0062.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0062 = value
            End Set
        End Property

        Public Property TXT0063 As String
            Get
                Return _TXT0063.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0063 = value
            End Set
        End Property
        Public Property TXT0064 As String
            Get
                Return _TXT0064.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0064 = value
            End Set
        End Property
        Public Property TXT0065 As String
            Get
                ' A long single-line message. It is returned unchanged.
                Return _TXT0065.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0065 = value
            End Set
        End Property
        Public Property TXT0066 As String
            Get
                Return _TXT0066.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0066 = value
            End Set
        End Property
        Public Property TXT0067 As String
            Get
                Return _TXT0067.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0067 = value
            End Set
        End Property
        Public Property TXT0068 As String
            Get
                Return _TXT0068.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0068 = value
            End Set
        End Property

        Public Property TXT0069 As String
            Get
                Return _TXT0069.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0069 = value
            End Set
        End Property
        Public Property TXT0070 As String
            Get
                Return _TXT0070.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0070 = value
            End Set
        End Property
        Public Property TXT0071 As String
            Get
                Return _TXT0071.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0071 = value
            End Set
        End Property
        Public Property TXT0072 As String
            Get
                Return _TXT0072.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0072 = value
            End Set
        End Property
        Public Property TXT0073 As String
            Get
                Return _TXT0073.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0073 = value
            End Set
        End Property

        Public Property TXT0074 As String
            Get
                Return _TXT0074.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0074 = value
            End Set
        End Property
        Public Property TXT0075 As String
            Get
                Return _TXT0075.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0075 = value
            End Set
        End Property
        Public Property TXT0076 As String
            Get
                ' Two lines for the default, split before the address book phrase.
                Return _TXT0076.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0076 = value
            End Set
        End Property

        Public Property TXT0077 As String
            Get
                Return _TXT0077.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0077 = value
            End Set
        End Property
        Public Property TXT0078 As String
            Get
                Return _TXT0078.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0078 = value
            End Set
        End Property
        Public Property TXT0079 As String
            Get
                Return _TXT0079.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0079 = value
            End Set
        End Property
        Public Property TXT0080 As String
            Get
                ' Returns the action label as stored.
                Return _TXT0080.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0080 = value
            End Set
        End Property
        Public Property TXT0081 As String
            Get
                Return _TXT0081.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0081 = value
            End Set
        End Property

        Public Property TXT0082 As String
            Get
                Return _TXT0082.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0082 = value
            End Set
        End Property
        Public Property TXT0083 As String
            Get
                Return _TXT0083.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0083 = value
            End Set
        End Property
        Public Property TXT0084 As String
            Get
                Return _TXT0084.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0084 = value
            End Set
        End Property
        Public Property TXT0085 As String
            Get
                Return _TXT0085.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0085 = value
            End Set
        End Property
        Public Property TXT0086 As String
            Get
                Return _TXT0086.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0086 = value
            End Set
        End Property
        Public Property TXT0087 As String
            Get
                Return _TXT0087.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0087 = value
            End Set
        End Property

        Public Property TXT0088 As String
            Get
                Return _TXT0088.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0088 = value
            End Set
        End Property
        Public Property TXT0089 As String
            Get
                Return _TXT0089.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0089 = value
            End Set
        End Property
        Public Property TXT0090 As String
            Get
                Return _TXT0090.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0090 = value
            End Set
        End Property
        Public Property TXT0091 As String
            Get
                Return _TXT0091.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0091 = value
            End Set
        End Property
        Public Property TXT0092 As String
            Get
                Return _TXT0092.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0092 = value
            End Set
        End Property
        Public Property TXT0093 As String
            Get
                Return _TXT0093.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0093 = value
            End Set
        End Property

        Public Property TXT0094 As String
            Get
                Return _TXT0094.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0094 = value
            End Set
        End Property
        Public Property TXT0095 As String
            Get
                Return _TXT0095.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0095 = value
            End Set
        End Property
        Public Property TXT0096 As String
            Get
                Return _TXT0096.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0096 = value
            End Set
        End Property
        Public Property TXT0097 As String
            Get
                Return _TXT0097.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0097 = value
            End Set
        End Property
        Public Property TXT0098 As String
            Get
                Return _TXT0098.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0098 = value
            End Set
        End Property
        Public Property TXT0099 As String
            Get
                Return _TXT0099.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0099 = value
            End Set
        End Property

        Public Property TXT0100 As String
            Get
                Return _TXT0100.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0100 = value
            End Set
        End Property
        Public Property TXT0101 As String
            Get
                Return _TXT0101.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0101 = value
            End Set
        End Property
        Public Property TXT0102 As String
            Get
                Return _TXT0102.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0102 = value
            End Set
        End Property
        Public Property TXT0103 As String
            Get
                Return _TXT0103.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0103 = value
            End Set
        End Property
        Public Property TXT0104 As String
            Get
                ' One line with no marker. It is returned unchanged.
                Return _TXT0104.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0104 = value
            End Set
        End Property
        Public Property TXT0105 As String
            Get
                Return _TXT0105.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0105 = value
            End Set
        End Property

        Public Property TXT0106 As String
            Get
                Return _TXT0106.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0106 = value
            End Set
        End Property
        Public Property TXT0107 As String
            Get
                Return _TXT0107.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0107 = value
            End Set
        End Property
        Public Property TXT0108 As String
            Get
                Return _TXT0108.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0108 = value
            End Set
        End Property
        Public Property TXT0109 As String
            Get
                Return _TXT0109.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0109 = value
            End Set
        End Property
        Public Property TXT0110 As String
            Get
                ' '%1' passes through the getter as written.
                Return _TXT0110.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0110 = value
            End Set
        End Property
        Public Property TXT0111 As String
            Get
                Return _TXT0111.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0111 = value
            End Set
        End Property

        Public Property TXT0112 As String
            Get
                ' The long paragraph comes back on one line, as stored.
                Return _TXT0112.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0112 = value
            End Set
        End Property
        Public Property TXT0113 As String
            Get
                Return _TXT0113.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0113 = value
            End Set
        End Property
        Public Property TXT0114 As String
            Get
                Return _TXT0114.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0114 = value
            End Set
        End Property
        Public Property TXT0115 As String
            Get
                Return _TXT0115.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0115 = value
            End Set
        End Property
        Public Property TXT0116 As String
            Get
                Return _TXT0116.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0116 = value
            End Set
        End Property

        Public Property TXT0117 As String
            Get
                Return _TXT0117.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0117 = value
            End Set
        End Property
        Public Property TXT0118 As String
            Get
                Return _TXT0118.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0118 = value
            End Set
        End Property
        Public Property TXT0119 As String
            Get
                Return _TXT0119.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0119 = value
            End Set
        End Property
        Public Property TXT0120 As String
            Get
                ' Two lines for the default. The compound names stay as written.
                Return _TXT0120.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0120 = value
            End Set
        End Property
        Public Property TXT0121 As String
            Get
                Return _TXT0121.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0121 = value
            End Set
        End Property

        Public Property TXT0122 As String
            Get
                Return _TXT0122.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0122 = value
            End Set
        End Property
        Public Property TXT0123 As String
            Get
                Return _TXT0123.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0123 = value
            End Set
        End Property
        Public Property TXT0124 As String
            Get
                Return _TXT0124.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0124 = value
            End Set
        End Property
        Public Property TXT0125 As String
            Get
                ' Returned as stored. It has no marker.
                Return _TXT0125.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0125 = value
            End Set
        End Property
        Public Property TXT0126 As String
            Get
                Return _TXT0126.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0126 = value
            End Set
        End Property
        Public Property TXT0127 As String
            Get
                Return _TXT0127.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0127 = value
            End Set
        End Property

        Public Property TXT0128 As String
            Get
                Return _TXT0128.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0128 = value
            End Set
        End Property
        Public Property TXT0129 As String
            Get
                Return _TXT0129.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0129 = value
            End Set
        End Property
        Public Property TXT0130 As String
            Get
                Return _TXT0130.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0130 = value
            End Set
        End Property
        Public Property TXT0131 As String
            Get
                ' 'Mo' is returned unchanged. Its position in the week holds only because TXT0138
                ' lists the days in the same order.
                Return _TXT0131.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0131 = value
            End Set
        End Property
        Public Property TXT0132 As String
            Get
                Return _TXT0132.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0132 = value
            End Set
        End Property
        Public Property TXT0133 As String
            Get
                Return _TXT0133.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0133 = value
            End Set
        End Property

        Public Property TXT0134 As String
            Get
                Return _TXT0134.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0134 = value
            End Set
        End Property
        Public Property TXT0135 As String
            Get
                Return _TXT0135.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0135 = value
            End Set
        End Property
        Public Property TXT0136 As String
            Get
                Return _TXT0136.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0136 = value
            End Set
        End Property
        Public Property TXT0137 As String
            Get
                Return _TXT0137.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0137 = value
            End Set
        End Property
        Public Property TXT0138 As String
            Get
                ' The comma list is returned unchanged. Split on commas, the default gives seven
                ' items, Mo first and So last.
                Return _TXT0138.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0138 = value
            End Set
        End Property
        Public Property TXT0139 As String
            Get
                ' Same default as General TXT0018. Each is read from its own section.
                Return _TXT0139.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0139 = value
            End Set
        End Property

    End Class
#End Region

#Region "garnovexTimeCatcher"
    ''' <summary>
    ''' Texts of the time tracking module, stored under the garnovexTimeCatcher element.
    ''' </summary>
    <Serializable()>
    Public Class Language_garnovexTimeCatcher
        ''' <summary>
        ''' German defaults, kept for any element a language file leaves out.
        ''' </summary>
        Private _TXT0001 As String = "Zeiten erfassen"
        ''' <summary>
        ''' Same default as garnovexAbsence TXT0095. The keys are independent.
        ''' </summary>
        Private _TXT0002 As String = "Statistik"
        Private _TXT0003 As String = "Standard-Auswertung"
        Private _TXT0004 As String = "Export/Ausdruck"
        Private _TXT0005 As String = "Auswertungen"
        ''' <summary>
        ''' TXT0006 and TXT0007 match garnovexAbsence TXT0062 and TXT0024 in wording. Each is a
        ''' separate key.
        ''' </summary>
        Private _TXT0006 As String = "Löschen"
        Private _TXT0007 As String = "Speichern"
        ''' <summary>
        ''' The trailing ' ...' is plain text and is returned as stored.
        ''' </summary>
        Private _TXT0008 As String = "Speichern unter ..."
        Private _TXT0009 As String = "Zeiten anzeigen"
        ''' <summary>
        ''' A one-line prompt with no marker.
        ''' </summary>
        Private _TXT0010 As String = "Vergeben Sie einen Namen für das AuswertungsLayout."
        Private _TXT0011 As String = "AuswertungsLayout speichern"
        Private _TXT0012 As String = "Die Standard-Auswertung kann nicht gelöscht werden."
        ''' <summary>
        ''' Ends with a colon. Any period shown after it is not part of this text.
        ''' </summary>
        Private _TXT0013 As String = "Zeitraum:"
        Private _TXT0014 As String = "Konfiguration"
        ''' <summary>
        ''' Ends with ' ...'. TXT0016 to TXT0019 list the choices.
        ''' </summary>
        Private _TXT0015 As String = "Zeige Zeiten ..."
        ''' <summary>
        ''' TXT0016 to TXT0019 carry their counts as plain text. The numbers 20, 50, 200 and 500 are
        ''' not tokens, and nothing in this class reads them.
        ''' </summary>
        Private _TXT0016 As String = "Letzten 20 Zeiten"
        Private _TXT0017 As String = "Letzten 50 Zeiten"
        Private _TXT0018 As String = "Letzten 200 Zeiten"
        Private _TXT0019 As String = "Letzten 500 Zeiten"
        ''' <summary>
        ''' A single word, returned unchanged.
        ''' </summary>
        Private _TXT0020 As String = "Neu"
        Private _TXT0021 As String = "Datum / Zeit"
        ''' <summary>
        ''' Has a space before the question mark, unlike garnovexAbsence TXT0094. Each is returned
        ''' exactly as stored.
        ''' </summary>
        Private _TXT0022 As String = "Wirklich löschen ?"
        ''' <summary>
        ''' The getter returns "%1" unchanged, so a translation must keep it.
        ''' </summary>
        Private _TXT0023 As String = "'%1' ist nicht angegeben."
        ''' <summary>
        ''' One-line message with no token.
        ''' </summary>
        Private _TXT0024 As String = "Sie dürfen keine fremden Zeiten bearbeiten."
        ''' <summary>
        ''' TXT0025 to TXT0027 are one-line validation messages. None holds a marker.
        ''' </summary>
        Private _TXT0025 As String = "Das Start-Datum bzw. die Start-Zeit ist ungültig."
        Private _TXT0026 As String = "Das Ende-Datum bzw. die Ende-Zeit ist ungültig."
        Private _TXT0027 As String = "Die Start-Zeit liegt hinter der Ende-Zeit."
        ''' <summary>
        ''' TXT0028 and TXT0029 share the 'Modus:' prefix. Each is a complete separate text.
        ''' </summary>
        Private _TXT0028 As String = "Modus: markierte Zeit bearbeiten"
        Private _TXT0029 As String = "Modus: neue Zeit erfassen"
        ''' <summary>
        ''' TXT0030 to TXT0034 are group titles. TXT0030 and TXT0033 match garnovexAbsence TXT0035
        ''' and TXT0122.
        ''' </summary>
        Private _TXT0030 As String = "Allgemeines"
        Private _TXT0031 As String = "Zeiten und Auswertung"
        Private _TXT0032 As String = "Datenzugriff"
        Private _TXT0033 As String = "Datenspeicher"
        Private _TXT0034 As String = "Resourcen und Texte"
        Private _TXT0035 As String = "Zeiten"
        Private _TXT0036 As String = "Benutzer"
        ''' <summary>
        ''' A long option text with its remark in brackets. It stays on one line.
        ''' </summary>
        Private _TXT0037 As String = "XML-Datei (nicht geeignet für große Datenmengen, empfohlen zur Evaluierung des AddIns)"
        Private _TXT0038 As String = "MS-SQL Server"
        ''' <summary>
        ''' TXT0039 and TXT0040 match garnovexAbsence TXT0125 and TXT0126. Each section keeps its
        ''' own copy.
        ''' </summary>
        Private _TXT0039 As String = "Verbindungszeichenfolge"
        Private _TXT0040 As String = "Test"
        ''' <summary>
        ''' TXT0041 to TXT0045 are numbered field names such as 'Resource 2.1'. The numbers are part
        ''' of the default text, and a language file may rename them freely.
        ''' </summary>
        Private _TXT0041 As String = "Resource 1"
        Private _TXT0042 As String = "Resource 2.1"
        Private _TXT0043 As String = "Resource 2.2"
        Private _TXT0044 As String = "Resource 3.1"
        Private _TXT0045 As String = "Resource 3.2"
        ''' <summary>
        ''' TXT0046 and TXT0047 are numbered description labels in the same style.
        ''' </summary>
        Private _TXT0046 As String = "Beschreibung 1"
        Private _TXT0047 As String = "Beschreibung 2"
        ''' <summary>
        ''' The getter returns "%1" unchanged, so a translation must keep it.
        ''' </summary>
        Private _TXT0048 As String = "Outlook-Postfachname  ->  '%1'"
        ''' <summary>
        ''' Same token rule as TXT0048: the quoted '%1' must stay. The two spaces on each side of
        ''' the arrow are kept by the getter.
        ''' </summary>
        Private _TXT0049 As String = "Windows-Anmeldename  ->  '%1'"
        ''' <summary>
        ''' Ends with the arrow and no token. Any name shown after it is not part of this text.
        ''' </summary>
        Private _TXT0050 As String = "folgenden Namen benutzen  ->"
        ''' <summary>
        ''' TXT0051 to TXT0053 are one-line option texts. Each is returned as stored.
        ''' </summary>
        Private _TXT0051 As String = "Benutzer darf auch fremde Zeiten sehen"
        Private _TXT0052 As String = "Benutzer darf auch fremde Zeiten bearbeiten"
        Private _TXT0053 As String = "Auswahllisten nur mit eigenen Resourcen füllen"
        ''' <summary>
        ''' There are two tokens, "%1" and "%2", and the getter returns both unchanged.
        ''' </summary>
        Private _TXT0054 As String = "Auswahlliste  '%1'  ist an Resource  '%2'  gebunden"
        ''' <summary>
        ''' A long option text on one line.
        ''' </summary>
        Private _TXT0055 As String = "Beim kopieren von Zeiten den neuen Datensatz immer mit aktueller Zeit speichern"
        ''' <summary>
        ''' The bracketed explanation is part of the text and is returned on one line.
        ''' </summary>
        Private _TXT0056 As String = "AutoSave (Automatisches Speichern bei verlassen des letzten Eingabefeldes)"
        ''' <summary>
        ''' TXT0057 and TXT0058 are path labels, each on one line.
        ''' </summary>
        Private _TXT0057 As String = "Pfad zur Speicherung der Auswertungs-Layouts"
        Private _TXT0058 As String = "Pfad zur Speicherung der Auswertungs-Exporte"
        Private _TXT0059 As String = "Konfiguration speichern"
        ''' <summary>
        ''' TXT0060 to TXT0063 are title and status labels. Each is plain text.
        ''' </summary>
        Private _TXT0060 As String = "SQL-Server Konfiguration"
        Private _TXT0061 As String = "SQL Server erreichbar"
        Private _TXT0062 As String = "Datenbank vorhanden"
        Private _TXT0063 As String = "Tabellen/Prozeduren vorhanden"
        ''' <summary>
        ''' TXT0064 and TXT0065 are action labels that pair with the status texts above. Each is one
        ''' line.
        ''' </summary>
        Private _TXT0064 As String = "Datenbank jetzt anlegen"
        Private _TXT0065 As String = "Tabellen/Prozeduren jetzt anlegen"
        ''' <summary>
        ''' Two lines after the getter, split after 'aufgetreten.'.
        ''' </summary>
        Private _TXT0066 As String = "Ein Problem beim Anlegen der Datenbank ist aufgetreten. <CrLf> Bitte wenden sie sich an ihren Administrator."
        ''' <summary>
        ''' Visual Basic strings have no escape sequences, so the backslash is a plain character.
        ''' </summary>
        Private _TXT0067 As String = "Ein Problem beim Anlegen der Tabellen\Prozeduren ist aufgetreten. <CrLf> Bitte wenden sie sich an ihren Administrator."
        ''' <summary>
        ''' Same as garnovexAbsence TXT0127: one of the two spaces before the first break and the final
        ''' space both remain.
        ''' </summary>
        Private _TXT0068 As String = "Hier können Sie angeben wo die Daten gespeichert werden sollen. <CrLf> Beachten Sie aber das sich das Speichern großer Datenmengen  <CrLf> in eine XML-Datei negativ auf die Performance auswirkt. "
        ''' <summary>
        ''' Three lines after the getter, broken after 'festlegen' and after 'Dateieingabe'.
        ''' </summary>
        Private _TXT0069 As String = "Hier können Sie die Feldbezeichnungen festlegen <CrLf> und bestimmen welches Feld für die Dateieingabe <CrLf> bzw. Datenauswahl aktiviert sein soll."
        ''' <summary>
        ''' Reads as two lines, an empty line, then one more line.
        ''' </summary>
        Private _TXT0070 As String = "Hier können Sie den Benutzer festlegen <CrLf> für den Zeiten eingegeben werden können. <CrLf>  <CrLf> Auch die Zugriffsrechte können festgelegt werden."
        ''' <summary>
        ''' Two lines after the getter, split after 'vornehmen,'.
        ''' </summary>
        Private _TXT0071 As String = "Hier können Sie verschieden Konfigurationen vornehmen, <CrLf> die Sie bei der Datenerfassung unterstützen sollen."
        ''' <summary>
        ''' Two lines after the getter, split after 'die'.
        ''' </summary>
        Private _TXT0072 As String = "Hier können Sie die Ausgabeverzeichnisse für die <CrLf> individuellen ReportLayouts und die ReportExporte festlegen."
        ''' <summary>
        ''' Same words as General TXT0028 but without its trailing space. It is the same as
        ''' garnovexAbsence TXT0106.
        ''' </summary>
        Private _TXT0073 As String = "Einen Moment bitte ..."
        ''' <summary>
        ''' TXT0074 to TXT0076 repeat garnovexAbsence TXT0107 to TXT0109 word for word. Each pair is
        ''' independent.
        ''' </summary>
        Private _TXT0074 As String = "Der Testzeitraum ist abgelaufen."
        Private _TXT0075 As String = "Sie besitzen keine gültige Lizenz."
        Private _TXT0076 As String = "Sie verwalten mehr Mitarbeiter wie laut Lizenz erlaubt sind."
        ''' <summary>
        ''' The getter returns "%1" unchanged, so a translation must keep it.
        ''' </summary>
        Private _TXT0077 As String = "Auswahlliste  '%1'  wird nicht befüllt."
        ''' <summary>
        ''' A single word with no marker.
        ''' </summary>
        Private _TXT0078 As String = "Kopieren"
        ''' <summary>
        ''' TXT0079 to TXT0081 are short column-style labels. Each is returned as stored.
        ''' </summary>
        Private _TXT0079 As String = "Datum"
        Private _TXT0080 As String = "Start"
        Private _TXT0081 As String = "Ende"

        ''' <summary>
        ''' Same read rule as Language_General.TXT0001: " &lt;CrLf&gt; " becomes CR LF, and the
        ''' setter stores raw text.
        ''' </summary>
        Public Property TXT0001 As String
            Get
                Return _TXT0001.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0001 = value
            End Set
        End Property
        ''' <summary>
        ''' The element for this text is TXT0002 inside garnovexTimeCatcher.
        ''' </summary>
        Public Property TXT0002 As String
            Get
                ' Returned unchanged. The default has no marker.
                Return _TXT0002.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                ' Stores the raw value. Conversion waits until the next read.
                _TXT0002 = value
            End Set
        End Property
        Public Property TXT0003 As String
            Get
                Return _TXT0003.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0003 = value
            End Set
        End Property
        Public Property TXT0004 As String
            Get
                Return _TXT0004.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0004 = value
            End Set
        End Property
        Public Property TXT0005 As String
            Get
                Return _TXT0005.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0005 = value
            End Set
        End Property
        Public Property TXT0006 As String
            Get
                Return _TXT0006.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0006 = value
            End Set
        End Property
        Public Property TXT0007 As String
            Get
                Return _TXT0007.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0007 = value
            End Set
        End Property
        Public Property TXT0008 As String
            Get
                Return _TXT0008.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0008 = value
            End Set
        End Property
        Public Property TXT0009 As String
            Get
                Return _TXT0009.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0009 = value
            End Set
        End Property

        Public Property TXT0010 As String
            Get
                ' One-line prompt. A framed marker added in a translation would split it.
                Return _TXT0010.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0010 = value
            End Set
        End Property
        Public Property TXT0011 As String
            Get
                Return _TXT0011.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0011 = value
            End Set
        End Property
        Public Property TXT0012 As String
            Get
                Return _TXT0012.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0012 = value
            End Set
        End Property
        Public Property TXT0013 As String
            Get
                Return _TXT0013.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0013 = value
            End Set
        End Property
        Public Property TXT0014 As String
            Get
                Return _TXT0014.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0014 = value
            End Set
        End Property
        Public Property TXT0015 As String
            Get
                Return _TXT0015.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0015 = value
            End Set
        End Property

        Public Property TXT0016 As String
            Get
                ' The count is plain text and is returned as stored.
                Return _TXT0016.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0016 = value
            End Set
        End Property
        Public Property TXT0017 As String
            Get
                Return _TXT0017.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0017 = value
            End Set
        End Property
        Public Property TXT0018 As String
            Get
                Return _TXT0018.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0018 = value
            End Set
        End Property
        Public Property TXT0019 As String
            Get
                Return _TXT0019.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0019 = value
            End Set
        End Property
        Public Property TXT0020 As String
            Get
                Return _TXT0020.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0020 = value
            End Set
        End Property
        Public Property TXT0021 As String
            Get
                Return _TXT0021.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0021 = value
            End Set
        End Property
        Public Property TXT0022 As String
            Get
                Return _TXT0022.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0022 = value
            End Set
        End Property

        Public Property TXT0023 As String
            Get
                ' '%1' stays inside its quotes after the getter.
                Return _TXT0023.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0023 = value
            End Set
        End Property
        Public Property TXT0024 As String
            Get
                Return _TXT0024.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0024 = value
            End Set
        End Property
        Public Property TXT0025 As String
            Get
                Return _TXT0025.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0025 = value
            End Set
        End Property
        Public Property TXT0026 As String
            Get
                Return _TXT0026.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0026 = value
            End Set
        End Property
        Public Property TXT0027 As String
            Get
                Return _TXT0027.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0027 = value
            End Set
        End Property

        Public Property TXT0028 As String
            Get
                Return _TXT0028.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0028 = value
            End Set
        End Property
        Public Property TXT0029 As String
            Get
                Return _TXT0029.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0029 = value
            End Set
        End Property
        Public Property TXT0030 As String
            Get
                ' A group title, returned unchanged.
                Return _TXT0030.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0030 = value
            End Set
        End Property
        Public Property TXT0031 As String
            Get
                Return _TXT0031.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0031 = value
            End Set
        End Property
        Public Property TXT0032 As String
            Get
                Return _TXT0032.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0032 = value
            End Set
        End Property
        Public Property TXT0033 As String
            Get
                Return _TXT0033.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0033 = value
            End Set
        End Property

        Public Property TXT0034 As String
            Get
                Return _TXT0034.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0034 = value
            End Set
        End Property
        Public Property TXT0035 As String
            Get
                Return _TXT0035.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0035 = value
            End Set
        End Property
        Public Property TXT0036 As String
            Get
                Return _TXT0036.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0036 = value
            End Set
        End Property
        Public Property TXT0037 As String
            Get
                ' The brackets and their content stay on the single line.
                Return _TXT0037.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0037 = value
            End Set
        End Property
        Public Property TXT0038 As String
            Get
                Return _TXT0038.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0038 = value
            End Set
        End Property

        Public Property TXT0039 As String
            Get
                Return _TXT0039.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0039 = value
            End Set
        End Property
        Public Property TXT0040 As String
            Get
                Return _TXT0040.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0040 = value
            End Set
        End Property
        Public Property TXT0041 As String
            Get
                Return _TXT0041.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0041 = value
            End Set
        End Property
        Public Property TXT0042 As String
            Get
                Return _TXT0042.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0042 = value
            End Set
        End Property
        Public Property TXT0043 As String
            Get
                Return _TXT0043.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0043 = value
            End Set
        End Property
        Public Property TXT0044 As String
            Get
                Return _TXT0044.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0044 = value
            End Set
        End Property
        Public Property TXT0045 As String
            Get
                Return _TXT0045.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0045 = value
            End Set
        End Property

        Public Property TXT0046 As String
            Get
                Return _TXT0046.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0046 = value
            End Set
        End Property
        Public Property TXT0047 As String
            Get
                Return _TXT0047.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0047 = value
            End Set
        End Property
        Public Property TXT0048 As String
            Get
                ' Both the token and the spaced arrow pass through unchanged.
                Return _TXT0048.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0048 = value
            End Set
        End Property
        Public Property TXT0049 As String
            Get
                ' The token stays quoted, and the doubled spaces are kept.
                Return _TXT0049.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0049 = value
            End Set
        End Property
        Public Property TXT0050 As String
            Get
                Return _TXT0050.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0050 = value
            End Set
        End Property

        Public Property TXT0051 As String
            Get
                Return _TXT0051.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0051 = value
            End Set
        End Property
        Public Property TXT0052 As String
            Get
                Return _TXT0052.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0052 = value
            End Set
        End Property
        Public Property TXT0053 As String
            Get
                Return _TXT0053.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0053 = value
            End Set
        End Property
        Public Property TXT0054 As String
            Get
                ' Returns both quoted tokens with the double spaces around them intact.
                Return _TXT0054.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0054 = value
            End Set
        End Property
        Public Property TXT0055 As String
            Get
                Return _TXT0055.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0055 = value
            End Set
        End Property

        Public Property TXT0056 As String
            Get
                Return _TXT0056.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0056 = value
            End Set
        End Property
        Public Property TXT0057 As String
            Get
                Return _TXT0057.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0057 = value
            End Set
        End Property
        Public Property TXT0058 As String
            Get
                Return _TXT0058.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0058 = value
            End Set
        End Property
        Public Property TXT0059 As String
            Get
                Return _TXT0059.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0059 = value
            End Set
        End Property
        Public Property TXT0060 As String
            Get
                Return _TXT0060.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0060 = value
            End Set
        End Property
        Public Property TXT0061 As String
            Get
                Return _TXT0061.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0061 = value
            End Set
        End Property
        Public Property TXT0062 As String
            Get
                Return _TXT0062.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0062 = value
            End Set
        End Property

        Public Property TXT0063 As String
            Get
                Return _TXT0063.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0063 = value
            End Set
        End Property
        Public Property TXT0064 As String
            Get
                Return _TXT0064.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0064 = value
            End Set
        End Property
        Public Property TXT0065 As String
            Get
                Return _TXT0065.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0065 = value
            End Set
        End Property
        Public Property TXT0066 As String
            Get
                ' Two lines for the default, split after the first sentence.
                Return _TXT0066.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0066 = value
            End Set
        End Property
        Public Property TXT0067 As String
            Get
                ' Two lines for the default. The backslash stays as written.
                Return _TXT0067.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0067 = value
            End Set
        End Property
        Public Property TXT0068 As String
            Get
                Return _TXT0068.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0068 = value
            End Set
        End Property

        Public Property TXT0069 As String
            Get
                Return _TXT0069.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0069 = value
            End Set
        End Property
        Public Property TXT0070 As String
            Get
                ' Three markers give two lines, an empty line and a last line.
                Return _TXT0070.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0070 = value
            End Set
        End Property
        Public Property TXT0071 As String
            Get
                Return _TXT0071.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0071 = value
            End Set
        End Property
        Public Property TXT0072 As String
            Get
                Return _TXT0072.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0072 = value
            End Set
        End Property
        Public Property TXT0073 As String
            Get
                Return _TXT0073.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0073 = value
            End Set
        End Property

        Public Property TXT0074 As String
            Get
                Return _TXT0074.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0074 = value
            End Set
        End Property
        Public Property TXT0075 As String
            Get
                Return _TXT0075.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0075 = value
            End Set
        End Property
        Public Property TXT0076 As String
            Get
                Return _TXT0076.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0076 = value
            End Set
        End Property
        Public Property TXT0077 As String
            Get
                ' The quoted '%1' and its surrounding double spaces pass through.
                Return _TXT0077.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0077 = value
            End Set
        End Property
        Public Property TXT0078 As String
            Get
                Return _TXT0078.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0078 = value
            End Set
        End Property
        Public Property TXT0079 As String
            Get
                Return _TXT0079.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0079 = value
            End Set
        End Property

        Public Property TXT0080 As String
            Get
                Return _TXT0080.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0080 = value
            End Set
        End Property
        Public Property TXT0081 As String
            Get
                ' Returns the label as stored, with no conversion needed.
                Return _TXT0081.Replace(" <CrLf> ", vbCrLf)
            End Get
            Set(value As String)
                _TXT0081 = value
            End Set
        End Property
    End Class

#End Region


End Class
