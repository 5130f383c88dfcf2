Imports System.IO

Namespace Library
''' <summary>
''' Reads a Windows-style ini file ([Section] headers, Key=Value lines, ; and # comments). Section
''' and key names match case-insensitively; a missing file, section or key gives the default.
''' </summary>
Public Class IniFile

    Private ReadOnly msFileName As String

    Public Sub New(ByVal asFileName As String)
        msFileName = asFileName
    End Sub

    Public Function GetString(ByVal asSection As String, ByVal asKey As String, ByVal asDefault As String) As String
        Dim lsSection As String = Nothing
        Dim lsLine As String
        Dim liEqual As Integer

        If Not File.Exists(msFileName) Then
            Return asDefault
        End If

        For Each lsLine In File.ReadAllLines(msFileName)
            lsLine = lsLine.Trim()
            If lsLine.StartsWith("[") AndAlso lsLine.EndsWith("]") Then
                lsSection = lsLine.Substring(1, lsLine.Length - 2).Trim()
            ElseIf String.Equals(lsSection, asSection, StringComparison.OrdinalIgnoreCase) Then
                liEqual = lsLine.IndexOf("="c)
                If liEqual > 0 AndAlso Not lsLine.StartsWith(";") AndAlso _
                   String.Equals(lsLine.Substring(0, liEqual).Trim(), asKey, StringComparison.OrdinalIgnoreCase) Then
                    Return lsLine.Substring(liEqual + 1).Trim()
                End If
            End If
        Next

        Return asDefault
    End Function

End Class
End Namespace
