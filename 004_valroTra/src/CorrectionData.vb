''' <summary>
''' Holds one manual correction: person, absence type, correction date and value, note, and who last
''' edited it. Each field maps to an XML element of the same name, so clsCorrection can write and
''' read a list of these records with XmlSerializer. The parameterless constructor, which that
''' serializer requires, sets every string to empty and every date to a fixed early date, so no
''' field is left Nothing.
''' </summary>
<Serializable()> _
Public Class CorrectionData

#Region " ------------------------------------------- Public Variables ----------------------------------------------"

    <System.Xml.Serialization.XmlElement("PersName")> _
    Public PersName As String

    <System.Xml.Serialization.XmlElement("PersNumber")> _
    Public PersNumber As String

    <System.Xml.Serialization.XmlElement("AbsenceID")> _
    Public AbsenceID As String

    <System.Xml.Serialization.XmlElement("AbsenceName")> _
    Public AbsenceName As String

    <System.Xml.Serialization.XmlElement("CorrDate")> _
    Public CorrDate As Date

    ''' <summary>
    ''' Text such as "+0d 0h 0m", as AddItem in clsCorrection seeds it; clsDateAndTime adds these
    ''' strings together.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("CorrValue")> _
    Public CorrValue As String

    <System.Xml.Serialization.XmlElement("CorrNote")> _
    Public CorrNote As String

    <System.Xml.Serialization.XmlElement("EditName")> _
    Public EditName As String

    <System.Xml.Serialization.XmlElement("EditDate")> _
    Public EditDate As Date

#End Region

#Region " ------------------------------------------- Constructor ---------------------------------------------------"

    Public Sub New()
        PersName = String.Empty
        PersNumber = String.Empty
        AbsenceID = String.Empty
        AbsenceName = String.Empty
        ' Both dates start at 1 Jan 1900 until a caller sets them.
        CorrDate = New Date(1900, 1, 1)
        CorrValue = String.Empty
        CorrNote = String.Empty
        EditName = String.Empty
        EditDate = New Date(1900, 1, 1)

    End Sub

#End Region

End Class
