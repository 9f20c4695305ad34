' Declares the data-access contract for time entries, resource lookup lists and date-range
' statistics. Every query returns a Windows Forms BindingSource, so a caller can bind the result
' straight to a control. Entries are addressed by an integer ID once stored. The Resource2 and
' Resource3 lookups each come in unfiltered variants and in variants that take Resource1, their
' group's first-level value, or both.
Imports System.Windows.Forms

''' <summary>
''' Friend limits implementers and callers to this assembly.
''' </summary>
Friend Interface IDataAdapter
#Region "LoadTime"
    Function GetTimes(ByVal Resource1 As String, ByVal intCounts As Integer) As BindingSource
    Sub CopyTimes(ByVal ID As Integer)
    ''' <summary>
    ''' Same ID as CopyTimes, plus an explicit target Date.
    ''' </summary>
    Sub CopyTimesWithNextTime(ByVal ID As Integer, ByVal NextDateTime As Date)
    Sub SaveTime(ByVal StartDate As Date, ByVal EndDate As Date, ByVal Resource1 As String, ByVal Resource2_1 As String, ByVal Resource2_2 As String _
                 , ByVal Resource3_1 As String, ByVal Resource3_2 As String, ByVal Description1 As String _
                 , ByVal Description2 As String)
    ''' <summary>
    ''' Takes SaveTime's fields plus the ID of the entry to change.
    ''' </summary>
    Sub UpdateTime(ByVal StartDate As Date, ByVal EndDate As Date, ByVal Resource1 As String, ByVal Resource2_1 As String, ByVal Resource2_2 As String _
           , ByVal Resource3_1 As String, ByVal Resource3_2 As String, ByVal Description1 As String _
           , ByVal Description2 As String, ByVal ID As Integer)
    Sub DeleteTime(ByVal ID As Integer)
    Function GetResource_Res1() As BindingSource
    Function GetResource_Res2_1() As BindingSource
    Function GetResource_Res2_1_by_Res1(ByVal Resource1 As String) As BindingSource
    Function GetResource_Res2_2() As BindingSource
    Function GetResource_Res2_2_by_Res1(ByVal Resource1 As String) As BindingSource
    Function GetResource_Res2_2_by_Res2_1(ByVal Resource2_1 As String) As BindingSource
    Function GetResource_Res2_2_by_Res1_and_Res2_1(ByVal Resource1 As String, ByVal Resource2_1 As String) As BindingSource
    Function GetResource_Res3_1() As BindingSource
    Function GetResource_Res3_1_by_Res1(ByVal Resource1 As String) As BindingSource
    Function GetResource_Res3_2() As BindingSource
    Function GetResource_Res3_2_by_Res1(ByVal Resource1 As String) As BindingSource
    Function GetResource_Res3_2_by_Res3_1(ByVal Resource3_1 As String) As BindingSource
    Function GetResource_Res3_2_by_Res1_and_Res3_1(ByVal Resource1 As String, ByVal Resource3_1 As String) As BindingSource
    ''' <summary>
    ''' Depends only on a Resource1 value.
    ''' </summary>
    Function GetNextDateTime(ByVal Resource1 As String) As Date
#End Region


#Region "ExportXls"
    Function GetStatistic_by_Date(ByVal DateFrom As Date, ByVal DateUntil As Date) As BindingSource
    ''' <summary>
    ''' Same date range as GetStatistic_by_Date, plus a Resource1 argument.
    ''' </summary>
    Function GetStatistic_by_Date_and_Res1(ByVal DateFrom As Date, ByVal DateUntil As Date, ByVal Resource1 As String) As BindingSource
#End Region
End Interface
