' Wraps System.IO file and directory calls so that failures come back as False instead of being
' thrown. Where the method has a ByRef exMsg, it receives the exception message.
Option Strict On
Option Explicit On 

Imports System
Imports System.IO
Namespace Library '元件的命名空間
Public Module FileOperation
    ''' <summary>
    ''' With no overwrite flag, an existing destination makes File.Copy throw, so this returns
    ''' False. exMsg is written only on failure, so callers should clear it before the call.
    ''' </summary>
    Public Function CopyFile(ByVal sourceFileName As String, ByVal descFileName As String, ByRef exMsg As String) As Boolean
        Try
            File.Copy(sourceFileName, descFileName)
            Return True
        Catch ex As Exception
            exMsg = ex.Message
            Return False
        End Try
    End Function
    Public Function CopyFile(ByVal sourceFileName As String, ByVal descFileName As String, ByRef exMsg As String, ByVal overWrite As Boolean) As Boolean
        Try
            File.Copy(sourceFileName, descFileName, overWrite)
            Return True
        Catch ex As Exception
            exMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' File.Exists returns False rather than throwing for null, empty, invalid or inaccessible
    ''' paths.
    ''' </summary>
    Public Function IsFileExit(ByVal fileName As String) As Boolean
        Try
            Return System.IO.File.Exists(fileName)
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function CreateDirectory(ByVal path As String, ByRef exMsg As String) As Boolean
        Try
            If Not (Directory.Exists(path)) Then
                ' This also creates any missing parent folders, and a path that already exists
                ' returns True unchanged.
                Directory.CreateDirectory(path)
            End If
            Return True
        Catch ex As Exception
            exMsg = ex.Message
            Return False
        End Try
    End Function

    Public Function IsDirectoryExist(ByVal path As String, ByRef exMsg As String) As Boolean
        Try
            Return Directory.Exists(path)
        Catch ex As Exception
            exMsg = ex.Message
            Return False
        End Try
    End Function
End Module

End Namespace
