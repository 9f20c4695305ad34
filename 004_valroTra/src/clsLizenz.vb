' Holds the settings of a license as eleven positional text slots, and saves or loads them as one
' encrypted text file. The constructor fills every slot with a default, so the typed properties
' work before any file is read. Save joins the slots with the separator, encrypts the result and
' overwrites the file. Load reverses this: it decrypts, splits and copies the fields back over the
' slots. Both methods pick the cipher class from IsFipsEncoded, so a file written in one mode can
' only be read back in the same mode.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.IO

Friend Class clsLizenz

#Region " Declarations "

    ''' <summary>
    ''' Separator used both to join the slots in Save and to split them in Load, so no slot value
    ''' may contain it.
    ''' </summary>
    Const strDel = ";"

    Private _LiceneFile As String = Nothing
    ''' <summary>
    ''' Index order is the file format: slot 0 holds the licensee, 1 the key, 2 and 3 the version
    ''' numbers, and 4 to 10 the feature flags and user counts.
    ''' </summary>
    Private _Values As New List(Of Object)

#End Region

#Region " Public Properties "

    Friend Property Lizenznehmer() As String
        Get
            Return _Values(0).ToString
        End Get
        Set(ByVal value As String)
            _Values(0) = value
        End Set
    End Property

    Friend Property Lizenzkey() As String
        Get
            Return _Values(1).ToString
        End Get
        Set(ByVal value As String)
            _Values(1) = value
        End Set
    End Property

    ''' <summary>
    ''' Numbers are kept as text; if a loaded field is not numeric, Convert.ToInt32 throws when this
    ''' getter is read.
    ''' </summary>
    Friend Property Major() As Integer
        Get
            Return Convert.ToInt32(_Values(2))
        End Get
        Set(ByVal value As Integer)
            _Values(2) = value.ToString
        End Set
    End Property

    Friend Property Minor() As Integer
        Get
            Return Convert.ToInt32(_Values(3))
        End Get
        Set(ByVal value As Integer)
            _Values(3) = value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Flags are stored as "1" or "0". Any stored text other than "0" reads as True, so "1" gives
    ''' True and "0" gives False.
    ''' </summary>
    Friend Property garnovexSMS_IsLicensed() As Boolean
        Get
            Return CBool(IIf(_Values(4).ToString = CStr(0).ToString, False, True))
        End Get
        Set(ByVal value As Boolean)
            _Values(4) = IIf(value = True, CStr(1), CStr(0))
        End Set
    End Property

    Friend Property garnovexWorkflow_IsLicensed() As Boolean
        Get
            Return CBool(IIf(_Values(5).ToString = CStr(0).ToString, False, True))
        End Get
        Set(ByVal value As Boolean)
            _Values(5) = IIf(value = True, CStr(1), CStr(0))
        End Set
    End Property

    ''' <summary>
    ''' User count for the flag in slot 5, stored as text like the version numbers.
    ''' </summary>
    Friend Property garnovexWorkflow_ManagedUser() As Integer
        Get
            Return Convert.ToInt32(_Values(6))
        End Get
        Set(ByVal value As Integer)
            _Values(6) = value.ToString
        End Set
    End Property

    Friend Property garnovexAbsence_IsLicensed() As Boolean
        Get
            Return CBool(IIf(_Values(7).ToString = CStr(0).ToString, False, True))
        End Get
        Set(ByVal value As Boolean)
            _Values(7) = IIf(value = True, CStr(1), CStr(0))
        End Set
    End Property

    Friend Property garnovexAbsence_ManagedUser() As Integer
        Get
            Return Convert.ToInt32(_Values(8))
        End Get
        Set(ByVal value As Integer)
            _Values(8) = value.ToString
        End Set
    End Property

    Friend Property garnovexTimeCatcher_IsLicensed() As Boolean
        Get
            Return CBool(IIf(_Values(9).ToString = CStr(0).ToString, False, True))
        End Get
        Set(ByVal value As Boolean)
            _Values(9) = IIf(value = True, CStr(1), CStr(0))
        End Set
    End Property

    Friend Property garnovexTimeCatcher_ManagedUser() As Integer
        Get
            Return Convert.ToInt32(_Values(10))
        End Get
        Set(ByVal value As Integer)
            _Values(10) = value.ToString
        End Set
    End Property

#End Region

#Region " New "

    ''' <summary>
    ''' Exactly eleven defaults are added so that indexes 0 to 10 exist for the properties and for
    ''' Load.
    ''' </summary>
    Public Sub New(ByVal licenefile As String)
        _LiceneFile = licenefile

        _Values.Add("Shareware")
        _Values.Add("<n.a.>")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
        _Values.Add("0")
    End Sub

#End Region

#Region " Public Methods "

    Friend Sub Save()
        Dim s As String = Nothing
        Dim c As Integer = 0
        Dim cs As ICrypt
        Dim sw As StreamWriter = Nothing

        Try

            ' With the defaults the joined text is "Shareware;<n.a.>;0;0;0;0;0;0;0;0;0;" before
            ' the trim.
            For Each i In _Values
                s += i.ToString + strDel
            Next

            ' Removes the trailing separator left by the loop, so the field count matches what
            ' Load splits.
            s = s.Trim(Convert.ToChar(strDel))

            If IsFipsEncoded = True Then cs = New clsCryptFIPS() Else cs = New clsCrypt
            s = cs.Encrypt(s)
            ' If encryption gives Nothing, this fixed text is written instead of an empty file.
            If s Is Nothing Then s = "<no valid License>"
            ' Append is False, so the file is replaced on every save.
            sw = New StreamWriter(_LiceneFile, False, System.Text.Encoding.UTF8)
            sw.Write(s)
            sw.Close()

        Catch ex As Exception
            ' Errors are passed to the shared handler and not rethrown, so the caller cannot tell
            ' that the save failed.
            modHelperFunctions.HandleExeption(ex)
        Finally
            cs = Nothing
            sw = Nothing
        End Try
    End Sub

    Friend Sub Load()
        Dim s As String
        Dim sl As String()
        Dim cs As ICrypt
        Dim sw As StreamReader

        Try
            ' Without a file every slot keeps its current value, which after construction means
            ' the defaults.
            If File.Exists(_LiceneFile) = False Then Exit Sub

            sw = New StreamReader(_LiceneFile, System.Text.Encoding.UTF8)
            s = sw.ReadToEnd
            sw.Close()

            If IsFipsEncoded = True Then cs = New clsCryptFIPS() Else cs = New clsCrypt
            s = cs.Decrypt(s)

            ' A failed decryption leaves all slots unchanged.
            If s Is Nothing Then Exit Sub

            ' If the text holds fewer than eleven fields, only the first slots are replaced and
            ' the rest keep their values.
            sl = s.Split(Convert.ToChar(strDel))
            For i As Integer = 0 To sl.Length - 1
                _Values(i) = sl(i)
            Next
        Catch ex As Exception
            modHelperFunctions.HandleExeption(ex)
        Finally
            sw = Nothing
            cs = Nothing
        End Try

    End Sub

#End Region

End Class
