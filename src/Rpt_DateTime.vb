' Supplies report fields: the current date and time as text, read fresh on each access, a
' formatter for numeric strings, and two values the caller sets.
Imports System
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Strings

Namespace Library
Public Class Rpt_DateTime
    Public ReadOnly Property [PrintDate]() As String
        Get
            ' DateString gives the system date as MM-dd-yyyy.
            Return DateString
        End Get
    End Property
    Public ReadOnly Property [PrintTime]() As String
        Get
            Return TimeString
        End Get
    End Property
    Public Function FormatNumber(ByVal aValue As String, ByVal aFormat As String) As String
        Dim ls As String
        ' The text is converted using current culture rules. Under en-US, "1234.5" with "#,##0.00"
        ' gives "1,234.50", and non-numeric text throws InvalidCastException.
        ls = Microsoft.VisualBasic.Strings.Format(CType(aValue, System.Double), aFormat)
        Return ls
    End Function
    Public Property [ReportType]() As String
        Get
            Return msReportType
        End Get
        Set(ByVal Value As String)
            msReportType = Value
        End Set
    End Property
    Private msReportType As String

    Private msReportMonth As String
    Public Property [ReportMonth]() As String
        Get
            Return msReportMonth
        End Get
        Set(ByVal Value As String)
            msReportMonth = Value
        End Set
    End Property
End Class
End Namespace
