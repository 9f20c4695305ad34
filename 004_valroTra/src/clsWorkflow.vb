''' <summary>
''' Holds one request and its recipients as a serializable data object. The constructor gives each
''' request a new GUID string as AntragID, stamps the creation time and sets the date range to
''' today. Text fields start as Nothing and the recipient list starts empty. Each recipient is a
''' nested object with its own GUID and zeroed decision and reminder values.
''' </summary>
<Serializable()> _
Public Class clsWorkflow
    Public Property Empfänger As List(Of clsEmpfänger)
    Public Property AntragID As String
    Public Property AntragDatum As Date
    Public Property AbsenderName As String
    Public Property AbsenderEMail As String
    Public Property AntragstellerName As String
    Public Property AntragstellerPersNr As String
    Public Property AntragsartID As String
    Public Property AntragsartText As String
    Public Property DatumVon As Date
    Public Property DatumBis As Date
    Public Property ZeitVon As Date
    Public Property ZeitBis As Date
    Public Property ZeitAngegeben As Boolean
    Public Property Bemerkung As String

    Public Sub New()
        AntragID = Guid.NewGuid.ToString
        AntragDatum = Date.Now
        AbsenderName = Nothing
        AbsenderEMail = Nothing
        AntragstellerName = Nothing
        AntragstellerPersNr = Nothing
        AntragsartID = Nothing
        AntragsartText = Nothing
        DatumVon = Date.Today
        DatumBis = Date.Today
        ' Both times start at 1900-01-01 00:00, and ZeitAngegeben starts False alongside them.
        ZeitVon = New Date(1900, 1, 1, 0, 0, 0)
        ZeitBis = New Date(1900, 1, 1, 0, 0, 0)
        ZeitAngegeben = False
        Bemerkung = Nothing

        ' Because the list is created here, callers can Add recipients without a null check.
        Empfänger = New List(Of clsEmpfänger)
    End Sub

    <Serializable()> _
    Public Class clsEmpfänger
        Public Property ID As String
        Public Property Name As String
        Public Property EMail As String
        Public Property EntscheidungID As Integer
        Public Property EntscheidungDatum As Date
        Public Property Erinnerung As Integer
        Public Property Bemerkung As String

        Public Sub New()
            ID = Guid.NewGuid.ToString
            Name = Nothing
            EMail = Nothing
            EntscheidungID = 0
            ' Both constructors give every new recipient these initial values: 0 and 1900-01-01
            ' 00:00.
            EntscheidungDatum = New Date(1900, 1, 1, 0, 0, 0)
            Erinnerung = 0
            Bemerkung = Nothing
        End Sub

        Public Sub New(ByVal Name As String, ByVal EMail As String)
            ID = Guid.NewGuid.ToString
            ' The Me. qualifier is needed because the parameters shadow the properties. Defaults
            ' are set first, then Name and EMail take the arguments, so a Nothing argument leaves
            ' them Nothing.
            Me.Name = Nothing
            Me.EMail = Nothing
            EntscheidungID = 0
            EntscheidungDatum = New Date(1900, 1, 1, 0, 0, 0)
            Erinnerung = 0
            Bemerkung = Nothing

            Me.Name = Name
            Me.EMail = EMail
        End Sub
    End Class

End Class
