' Uploads a local file to an FTP server by driving the protocol directly. Logined opens the
' control socket and sends USER and PASS, OpenDataSocket sends PASV and connects a second socket,
' and UploadFile sends STOR, streams the file over that data socket, then reads the completion
' reply. Every exchange goes through SendCommand and ServerReply, which returns the last line of
' the reply. Each step parses that line's first three characters as the reply code and shows the
' rest in a message box when the code is unexpected. GetFileSize uses the same control socket, so
' it needs a connection that Logined opened and nothing has closed yet.
Namespace Library
''' <summary>
''' Minimal FTP client over one control socket. Its state fields are module-wide, so only one session can
''' run at a time.
''' </summary>
Module FTP
    Private AAA As Object = New System.Net.WebClient()

    Public Const BLOCK_SIZE As Integer = 512
    ''' <summary>
    ''' A VB array bound, so the buffer holds BLOCK_SIZE + 1 = 513 bytes; every read and receive
    ''' uses Byte_Buffer.Length, while Array.Clear wipes only the first 512.
    ''' </summary>
    Dim Byte_Buffer(BLOCK_SIZE) As Byte
    Dim ASCII As System.Text.Encoding = System.Text.Encoding.ASCII
    Private Obj_ClientSocket As System.Net.Sockets.Socket
    Dim Str_Domain As String = "files.uploads.example"
    ' The account comes from the UID and PWD keys of the [FTP] section of ERPSP.ini.
    Dim Str_User As String = New IniFile(Application.StartupPath & "\ERPSP.ini").GetString("FTP", "UID", String.Empty)
    Dim Str_Password As String = New IniFile(Application.StartupPath & "\ERPSP.ini").GetString("FTP", "PWD", String.Empty)
    Dim Int_RemotePort As Integer = 21
    ''' <summary>
    ''' These counters and the two strings below are overwritten by every exchange, so a value must
    ''' be used before the next command is sent.
    ''' </summary>
    Dim Int_Reply, Int_Bytes As Integer
    Dim Str_Message, Str_Reply As String

    Public Function Logined() As Boolean
        '開Socket
        Obj_ClientSocket = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
        ' Connects to the first address the host name resolves to, on control port 21.
        Dim Obj_EndPoint As New System.Net.IPEndPoint(Net.Dns.GetHostByName(Str_Domain).AddressList(0), Int_RemotePort)
        '連線
        Try
            Obj_ClientSocket.Connect(Obj_EndPoint)
        Catch Err_Connect As Exception
            Call MsgBox("ERROR")
            Return False
        End Try

        '建立連線
        Str_Message = ""
        ' The greeting is read into a just-emptied buffer; a code other than 220 is shown but does
        ' not stop the login.
        Str_Reply = ServerReply()
        Int_Reply = Integer.Parse(Str_Reply.Substring(0, 3))
        If Int_Reply <> 220 Then
            Call MsgBox(Str_Reply.Substring(4))
        End If

        '登入
        SendCommand("USER " & Str_User)
        Str_Reply = ServerReply(True)
        Int_Reply = Integer.Parse(Str_Reply.Substring(0, 3))
        ' 331 asks for a password; 230 means the user is already logged in, which skips the PASS
        ' step below.
        If Int_Reply <> 331 And Int_Reply <> 230 Then
            Call MsgBox(Str_Reply.Substring(4))
            Obj_ClientSocket.Close()
            Return False
        End If

        '通關密碼
        If Int_Reply <> 230 Then
            SendCommand("PASS " & Str_Password)
            Str_Reply = ServerReply(True)
            Int_Reply = Integer.Parse(Str_Reply.Substring(0, 3))
            ' 202 is accepted along with 230 as a successful login.
            If Int_Reply <> 230 And Int_Reply <> 202 Then
                Call MsgBox(Str_Reply.Substring(4))
                Obj_ClientSocket.Close()
                Return False
            End If
        End If

        ' On success the control socket stays open for the commands that follow.
        Return True

    End Function

    ''' <summary>
    ''' 取得伺服器回應
    ''' </summary>
    ''' <param name="Bool_Clear">訊息暫存器</param>
    ''' <returns>伺服器回應</returns>
    ''' <remarks></remarks>
    Private Function ServerReply(Optional ByVal Bool_Clear As Boolean = False) As String
        Dim Str_Replies As String()
        Const Chr_Spacial As Char = vbLf

        If Bool_Clear = True Then
            Str_Message = ""
        End If

        ' Keeps receiving until one Receive returns fewer bytes than the buffer length, which is
        ' treated as the end of what the server has sent.
        While True
            Array.Clear(Byte_Buffer, 0, BLOCK_SIZE)
            Int_Bytes = Obj_ClientSocket.Receive(Byte_Buffer, Byte_Buffer.Length, 0)
            Str_Message += ASCII.GetString(Byte_Buffer, 0, Int_Bytes)
            If Int_Bytes < Byte_Buffer.Length Then
                Exit While
            End If
        End While

        ' Splitting on LF leaves an empty last element after the final terminator, so Length - 2
        ' picks the last complete line; e.g. "220-Hi\r\n220 Ready\r\n" gives three parts and
        ' returns "220 Ready\r", with its CR kept.
        Str_Replies = Str_Message.Split(Chr_Spacial)
        If Str_Message.Length > 2 Then
            Str_Message = Str_Replies(Str_Replies.Length - 2)
        Else
            Str_Message = Str_Replies(0)
        End If

        ' A fourth character other than a space marks a continuation line of a multi-line reply
        ' such as "220-", so the method reads again with a cleared buffer until an "nnn " line
        ' arrives.
        If Not Str_Message.Substring(3, 1).Equals(" ") Then
            Return ServerReply(True)
        Else
            Return Str_Message
        End If
    End Function


    ''' <summary>
    ''' 送出指令
    ''' </summary>
    ''' <param name="Str_Command">指令</param>
    ''' <remarks></remarks>
    Private Sub SendCommand(ByVal Str_Command As String)
        Str_Command &= vbCrLf
        Dim Byte_Command As Byte() = ASCII.GetBytes(Str_Command)
        Obj_ClientSocket.Send(Byte_Command, Byte_Command.Length, 0)
    End Sub

    Private Function OpenDataSocket() As System.Net.Sockets.Socket
        SendCommand("PASV")
        Str_Reply = ServerReply(True)
        Int_Reply = Integer.Parse(Str_Reply.Substring(0, 3))
        If Int_Reply <> 227 Then
            Call MsgBox(Str_Reply.Substring(4))
            ' The control socket is left open here; UploadFile closes it when this returns
            ' Nothing.
            Return Nothing
        End If
        Dim Int_Open As Integer = Str_Reply.IndexOf("("c)
        Dim Str_Parts As String() = Str_Reply.Substring(Int_Open + 1, Str_Reply.IndexOf(")"c) - Int_Open - 1).Split(","c)
        Dim Int_Port As Integer = Integer.Parse(Str_Parts(4)) * 256 + Integer.Parse(Str_Parts(5))
        Dim Obj_DataSocket As New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
        Obj_DataSocket.Connect(New System.Net.IPEndPoint(System.Net.IPAddress.Parse(String.Join(".", Str_Parts, 0, 4).Trim()), Int_Port))
        Return Obj_DataSocket
    End Function

    ''' <summary>
    ''' 上傳檔案
    ''' </summary>
    ''' <param name="Str_LocalFileName">本機檔案</param>
    ''' <remarks></remarks>
    Public Sub UploadFile(ByVal Str_LocalFileName As String)


        ' A failed login is retried once; each failure has already shown its own message box.
        If Not Logined() Then
            If Not Logined() Then Return
        End If

        Dim Fs_Local As System.IO.FileStream
        Dim Err_Upload As Boolean = False
        Dim Long_StartPoint As Long = 0

        '設定位置
        If Long_StartPoint > 0 Then
            SendCommand("REST " & Long_StartPoint)
            If Int_Reply <> 350 Then
                Long_StartPoint = 0
            End If
        End If

        ' PASV comes before STOR so the server is listening when the data socket connects.
        Dim Obj_DataSocket As System.Net.Sockets.Socket = OpenDataSocket()
        If Obj_DataSocket Is Nothing Then
            Obj_ClientSocket.Close()
            Return
        End If

        '設定上傳檔案參數
        SendCommand("STOR " & System.IO.Path.GetFileName(Str_LocalFileName))
        ' The STOR reply must be read before any data is sent; only the file name part of the
        ' local path was sent, so the server stores it under that name in its current directory.
        Str_Reply = ServerReply(True)
        Int_Reply = Integer.Parse(Str_Reply.Substring(0, 3))

        ' 125 and 150 both mean the data transfer is starting.
        If Int_Reply <> 125 And Int_Reply <> 150 Then
            Call MsgBox(Str_Reply.Substring(4))
            Obj_DataSocket.Close()
            Obj_ClientSocket.Close()
            Return
        End If

        '開檔
        Err_Upload = False
        If System.IO.File.Exists(Str_LocalFileName) Then
            Fs_Local = New System.IO.FileStream(Str_LocalFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Try
                '設定檔案位置
                If Long_StartPoint <> 0 Then Fs_Local.Seek(Long_StartPoint, IO.SeekOrigin.Begin)

                ' Sends the file block by block, passing only the bytes actually read, so the last
                ' partial block adds no padding.
                Int_Bytes = Fs_Local.Read(Byte_Buffer, 0, Byte_Buffer.Length)
                While Int_Bytes > 0
                    Obj_DataSocket.Send(Byte_Buffer, Int_Bytes, 0)
                    Int_Bytes = Fs_Local.Read(Byte_Buffer, 0, Byte_Buffer.Length)
                End While
            Finally
                Fs_Local.Close()
            End Try
        Else
            Err_Upload = True
        End If
        ' Closing the data socket ends the transfer on the server side, which produces the final
        ' reply read below; this happens even when the local file was missing.
        Obj_DataSocket.Close()

        If Err_Upload = True Then Call MsgBox(Str_LocalFileName & "ERR")

        Str_Reply = ServerReply(True)
        Int_Reply = Integer.Parse(Str_Reply.Substring(0, 3))

        ' 226 or 250 confirms that the server finished storing the file.
        If Int_Reply <> 226 And Int_Reply <> 250 Then
            Call MsgBox(Str_Reply.Substring(4))
        End If

        ' The control connection ends here, so a later GetFileSize needs a new Logined call first.
        If Obj_ClientSocket.Connected Then
            Obj_ClientSocket.Close()
        End If
    End Sub


    ''' <summary>
    ''' 取得檔案大小
    ''' </summary>
    ''' <param name="sFileName">檔案名稱</param>
    ''' <returns>檔案大小</returns>
    ''' <remarks></remarks>
    Public Function GetFileSize(ByVal sFileName As String) As Long
        ' Needs an open, logged-in control connection; a 213 reply carries the size after the
        ' code, and any other reply shows its text and returns 0.
        SendCommand("SIZE " & sFileName)
        Dim iSize As Long = 0
        Str_Reply = ServerReply(True)
        Int_Reply = Integer.Parse(Str_Reply.Substring(0, 3))
        If Int_Reply = 213 Then
            iSize = Long.Parse(Str_Reply.Substring(4))
        Else
            Call MsgBox(Str_Reply.Substring(4))
        End If
        Return iSize
    End Function
End Module
End Namespace
