''' <summary>
''' Plain data holders that the forms, the Outlook helpers and the data classes hand to each other.
''' </summary>
Public Class clsObjects

    ''' <summary>
    ''' One absence, filled by clsPersonal.FillAbsenceItemInfo (person) and
    ''' clsAbsenceDesignAndConfig.FillAbsenceItemInfo (kind, calendar and colours) and written by
    ''' CreateAbsenceAppointment or clsDataConnector. The texts start empty, not Nothing, because
    ''' callers read entryid.Length and note.Contains right after filling.
    ''' </summary>
    Public Class AbsenceItemInfo
        Public personid As Integer
        Public personname As String = String.Empty
        Public personnumber As String = String.Empty
        Public absenceid As String = String.Empty
        Public absencename As String = String.Empty
        Public startdate As Date
        Public enddate As Date
        Public alldayevent As Boolean
        Public backcolor As Integer
        Public textcolor As Integer
        Public bordercolor As Integer
        Public borderwidth As Integer
        Public note As String = String.Empty
        ''' <summary>
        ''' Before saving: the EntryID of the kind's calendar ("MS-SQL Server" for the database);
        ''' after saving: the EntryID of the new appointment or the database ID.
        ''' </summary>
        Public entryid As String = String.Empty
        Public storeid As String = String.Empty
    End Class

    ''' <summary>
    ''' One address picked in the address book (GetRecipientsFromAddressBook).
    ''' </summary>
    Public Class RecipientListItem
        Public Property AddressEntryID As String
        Public Property EMail As String
        Public Property Vorname As String
        Public Property Nachname As String
        Public Property MobilTelefonNummer As String
    End Class

End Class
