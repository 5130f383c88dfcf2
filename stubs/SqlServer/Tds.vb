' Part of the SQL Server stand-in (see Program.vb): the TDS byte reader, writer and data types.
Imports System.Globalization
Imports System.IO
Imports System.Numerics
Imports System.Text

Public Class TdsReader
    Private ReadOnly mData As Byte()
    Public Position As Integer

    Public Sub New(data As Byte())
        mData = data
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Position >= mData.Length
        End Get
    End Property

    Public Function ReadByte() As Byte
        Position += 1
        Return mData(Position - 1)
    End Function

    Public Function ReadBytes(count As Integer) As Byte()
        Dim result(count - 1) As Byte
        Array.Copy(mData, Position, result, 0, count)
        Position += count
        Return result
    End Function

    Public Function ReadUInt16() As Integer
        Position += 2
        Return BitConverter.ToUInt16(mData, Position - 2)
    End Function

    Public Function ReadInt32() As Integer
        Position += 4
        Return BitConverter.ToInt32(mData, Position - 4)
    End Function

    Public Function ReadUInt32() As UInteger
        Position += 4
        Return BitConverter.ToUInt32(mData, Position - 4)
    End Function

    Public Function ReadInt64() As Long
        Position += 8
        Return BitConverter.ToInt64(mData, Position - 8)
    End Function

    Public Function ReadUcs2(chars As Integer) As String
        Position += chars * 2
        Return Encoding.Unicode.GetString(mData, Position - chars * 2, chars * 2)
    End Function

    Public Function ReadBVarchar() As String
        Return ReadUcs2(ReadByte())
    End Function

    Public Function ReadUsVarchar() As String
        Return ReadUcs2(ReadUInt16())
    End Function
End Class

Public Class TdsWriter
    Public ReadOnly Stream As New MemoryStream

    Public Sub WriteByte(value As Integer)
        Stream.WriteByte(CByte(value And &HFF))
    End Sub

    Public Sub WriteBytes(value As Byte())
        Stream.Write(value, 0, value.Length)
    End Sub

    Public Sub WriteUInt16(value As Integer)
        WriteBytes(BitConverter.GetBytes(CUShort(value And &HFFFF)))
    End Sub

    Public Sub WriteInt32(value As Integer)
        WriteBytes(BitConverter.GetBytes(value))
    End Sub

    Public Sub WriteInt64(value As Long)
        WriteBytes(BitConverter.GetBytes(value))
    End Sub

    Public Sub WriteBVarchar(value As String)
        WriteByte(value.Length)
        WriteBytes(Encoding.Unicode.GetBytes(value))
    End Sub

    Public Sub WriteUsVarchar(value As String)
        WriteUInt16(value.Length)
        WriteBytes(Encoding.Unicode.GetBytes(value))
    End Sub

    Public Function ToArray() As Byte()
        Return Stream.ToArray()
    End Function
End Class

''' <summary>One TDS data type (TYPE_INFO): how it is described on the wire and how its values read and write.</summary>
Public Class TdsType
    Public Const GUIDN As Byte = &H24, INTN As Byte = &H26, BITN As Byte = &H68, DECIMALN As Byte = &H6A
    Public Const NUMERICN As Byte = &H6C, FLTN As Byte = &H6D, MONEYN As Byte = &H6E, DATETIMN As Byte = &H6F
    Public Const BIGVARBIN As Byte = &HA5, BIGVARCHR As Byte = &HA7, BIGBINARY As Byte = &HAD, BIGCHAR As Byte = &HAF
    Public Const NVARCHAR As Byte = &HE7, NCHAR As Byte = &HEF, IMAGE As Byte = &H22, TEXT As Byte = &H23, NTEXT As Byte = &H63
    Public Const DATEN As Byte = &H28, TIMEN As Byte = &H29, DATETIME2N As Byte = &H2A

    ''' <summary>Chinese_PRC_CI_AS: the collation the stand-in announces, so varchar travels as code page 936.</summary>
    Public Shared ReadOnly ServerCollation As Byte() = {&H4, &H8, &HD0, &H0, &H0}
    Private Shared ReadOnly Day0 As New Date(1900, 1, 1)

    Public Id As Byte
    Public MaxLength As Integer
    Public Precision As Byte
    Public Scale As Byte
    Public Collation As Byte()

    Public Sub New(id As Byte, maxLength As Integer, Optional precision As Byte = 0, Optional scale As Byte = 0)
        Me.Id = id
        Me.MaxLength = maxLength
        Me.Precision = precision
        Me.Scale = scale
        If IsCharacter Then Collation = ServerCollation
    End Sub

    Private ReadOnly Property IsCharacter As Boolean
        Get
            Return Id = BIGVARCHR OrElse Id = BIGCHAR OrElse Id = NVARCHAR OrElse Id = NCHAR OrElse Id = TEXT OrElse Id = NTEXT
        End Get
    End Property

    Private ReadOnly Property IsUShortLength As Boolean
        Get
            Return Id = BIGVARBIN OrElse Id = BIGVARCHR OrElse Id = BIGBINARY OrElse Id = BIGCHAR OrElse Id = NVARCHAR OrElse Id = NCHAR
        End Get
    End Property

    Private ReadOnly Property IsLong As Boolean
        Get
            Return Id = IMAGE OrElse Id = TEXT OrElse Id = NTEXT
        End Get
    End Property

    Private ReadOnly Property IsPlp As Boolean
        Get
            Return IsUShortLength AndAlso MaxLength = &HFFFF
        End Get
    End Property

    Private Function TextEncoding() As Encoding
        If Id = NVARCHAR OrElse Id = NCHAR OrElse Id = NTEXT Then Return Encoding.Unicode
        ' Only the two leading collation bytes are compared, so any varchar collation other than
        ' the announced one is read and written as code page 1252, whatever locale it names. SQL
        ' Server instead takes the code page from the collation's locale.
        If Collation IsNot Nothing AndAlso Collation(0) = &H4 AndAlso Collation(1) = &H8 Then Return Encoding.GetEncoding(936)
        Return Encoding.GetEncoding(1252)
    End Function

    ''' <summary>Reads a TYPE_INFO as a client sends it for an RPC parameter.</summary>
    Public Shared Function Read(reader As TdsReader) As TdsType
        Dim id = reader.ReadByte()
        Dim result As TdsType
        Select Case id
            Case &H30 : Return New TdsType(INTN, 1)
            Case &H32 : Return New TdsType(BITN, 1)
            Case &H34 : Return New TdsType(INTN, 2)
            Case &H38 : Return New TdsType(INTN, 4)
            Case &H7F : Return New TdsType(INTN, 8)
            Case &H3B : Return New TdsType(FLTN, 4)
            Case &H3E : Return New TdsType(FLTN, 8)
            Case &H3C : Return New TdsType(MONEYN, 8)
            Case &H7A : Return New TdsType(MONEYN, 4)
            Case &H3D : Return New TdsType(DATETIMN, 8)
            Case &H3A : Return New TdsType(DATETIMN, 4)
            Case GUIDN, INTN, BITN, FLTN, MONEYN, DATETIMN
                Return New TdsType(id, reader.ReadByte())
            Case DECIMALN, NUMERICN
                result = New TdsType(id, reader.ReadByte())
                result.Precision = reader.ReadByte()
                result.Scale = reader.ReadByte()
                Return result
            Case DATEN
                Return New TdsType(id, 3)
            Case TIMEN, DATETIME2N
                result = New TdsType(id, 0)
                result.Scale = reader.ReadByte()
                Return result
            Case BIGVARBIN, BIGBINARY, BIGVARCHR, BIGCHAR, NVARCHAR, NCHAR
                result = New TdsType(id, reader.ReadUInt16())
            Case IMAGE, TEXT, NTEXT
                result = New TdsType(id, reader.ReadInt32())
            ' Only the types listed here are accepted. Any other, such as datetimeoffset, xml,
            ' sql_variant or a table-valued parameter, raises NotSupportedException in this stub,
            ' where SQL Server accepts them.
            Case Else
                Throw New NotSupportedException("TDS type 0x" & id.ToString("X2") & " is not supported by the stand-in")
        End Select
        If result.IsCharacter Then result.Collation = reader.ReadBytes(5)
        Return result
    End Function

    ''' <summary>The result-column type for a SQL Server type name (as declared in schema.sql).</summary>
    Public Shared Function FromSqlName(name As String) As TdsType
        Dim lower = name.ToLowerInvariant().Trim()
        Dim baseName = lower.Split("("c)(0).Trim()
        Dim isMax = lower.Contains("max")
        Select Case baseName
            Case "int", "integer" : Return New TdsType(INTN, 4)
            Case "bigint" : Return New TdsType(INTN, 8)
            Case "smallint" : Return New TdsType(INTN, 2)
            Case "tinyint" : Return New TdsType(INTN, 1)
            Case "bit" : Return New TdsType(BITN, 1)
            Case "float" : Return New TdsType(FLTN, 8)
            Case "real" : Return New TdsType(FLTN, 4)
            Case "money" : Return New TdsType(MONEYN, 8)
            Case "smallmoney" : Return New TdsType(MONEYN, 4)
            ' Columns declared as date, datetime2 and smalldatetime all go out as eight-byte
            ' datetime here. SQL Server describes them as their own date, datetime2 and four-byte
            ' smalldatetime types, so a client of this stub sees each of them as datetime.
            Case "datetime", "smalldatetime", "date", "datetime2" : Return New TdsType(DATETIMN, 8)
            Case "uniqueidentifier" : Return New TdsType(GUIDN, 16)
            Case "decimal", "numeric"
                Dim precision As Byte = 18, scale As Byte = 0
                If lower.Contains("(") Then
                    Dim parts = lower.Substring(lower.IndexOf("("c) + 1).TrimEnd(")"c).Split(","c)
                    precision = Byte.Parse(parts(0).Trim())
                    If parts.Length > 1 Then scale = Byte.Parse(parts(1).Trim())
                End If
                ' A decimal or numeric column always declares the 17-byte length, whatever its
                ' precision, and its values are written as 17 bytes too. SQL Server sizes this
                ' length by precision, using 5, 9, 13 or 17 bytes.
                Return New TdsType(DECIMALN, 17, precision, scale)
            Case "timestamp", "rowversion", "binary", "varbinary"
                ' timestamp and rowversion go out as varbinary(8000) rather than the eight-byte
                ' binary that SQL Server declares for them. Likewise binary becomes varbinary, and
                ' image becomes varbinary(max) instead of the image type.
                Return New TdsType(BIGVARBIN, If(isMax, &HFFFF, 8000))
            Case "image"
                Return New TdsType(BIGVARBIN, &HFFFF)
            Case "text", "ntext", "xml"
                ' text, ntext and xml all go out as nvarchar(max) rather than as SQL Server's own
                ' text, ntext and xml types.
                Return New TdsType(NVARCHAR, &HFFFF)
            Case Else
                ' Every char, varchar, nchar or nvarchar name becomes nvarchar, so text that SQL
                ' Server would send as single-byte varchar arrives as UCS-2. A name that matches
                ' nothing gives Nothing.
                If baseName.Contains("char") Then Return New TdsType(NVARCHAR, If(isMax, &HFFFF, 8000))
                Return Nothing
        End Select
    End Function

    ''' <summary>The result-column type for values that carry no declared type.</summary>
    Public Shared Function FromValues(values As IEnumerable(Of Object)) As TdsType
        Dim sample = values.FirstOrDefault(Function(v) v IsNot Nothing AndAlso Not TypeOf v Is DBNull)
        If TypeOf sample Is Long Then
            If values.All(Function(v) Not TypeOf v Is Long OrElse (CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue)) Then
                Return New TdsType(INTN, 4)
            End If
            Return New TdsType(INTN, 8)
        End If
        If TypeOf sample Is Double Then Return New TdsType(FLTN, 8)
        If TypeOf sample Is Byte() Then Return New TdsType(BIGVARBIN, 8000)
        Return New TdsType(NVARCHAR, 8000)
    End Function

    ''' <summary>Switches a character or binary column to its MAX form when a value is too long for it.</summary>
    Public Sub FitTo(values As IEnumerable(Of Object))
        ' SQL Server takes column metadata from the declared type alone. Here, a value too long
        ' for the column widens it to its MAX (PLP) form, and the client then reads it as a max
        ' column.
        If Not IsUShortLength OrElse IsPlp Then Return
        For Each value In values
            If value Is Nothing OrElse TypeOf value Is DBNull Then Continue For
            If ValueBytes(value).Length > MaxLength Then
                MaxLength = &HFFFF
                Return
            End If
        Next
    End Sub

    Public Sub WriteInfo(writer As TdsWriter)
        writer.WriteByte(Id)
        Select Case Id
            Case GUIDN, INTN, BITN, FLTN, MONEYN, DATETIMN
                writer.WriteByte(MaxLength)
            Case DECIMALN, NUMERICN
                writer.WriteByte(17)
                writer.WriteByte(Precision)
                writer.WriteByte(Scale)
            Case DATEN
            Case TIMEN, DATETIME2N
                writer.WriteByte(Scale)
            Case IMAGE, TEXT, NTEXT
                writer.WriteInt32(MaxLength)
            Case Else
                writer.WriteUInt16(MaxLength)
        End Select
        If Collation IsNot Nothing Then writer.WriteBytes(Collation)
    End Sub

    ''' <summary>Reads one value as a client sends it for an RPC parameter; NULL gives DBNull.</summary>
    Public Function ReadValue(reader As TdsReader) As Object
        Dim data As Byte()
        If IsPlp Then
            Dim total = reader.ReadInt64()
            If total = -1 Then Return DBNull.Value
            Using buffer As New MemoryStream
                Do
                    Dim chunk = reader.ReadInt32()
                    If chunk = 0 Then Exit Do
                    buffer.Write(reader.ReadBytes(chunk), 0, chunk)
                Loop
                data = buffer.ToArray()
            End Using
        ElseIf IsUShortLength Then
            Dim length = reader.ReadUInt16()
            If length = &HFFFF Then Return DBNull.Value
            data = reader.ReadBytes(length)
        ElseIf IsLong Then
            Dim length = reader.ReadInt32()
            If length = -1 Then Return DBNull.Value
            data = reader.ReadBytes(length)
        Else
            Dim length = reader.ReadByte()
            If length = 0 Then Return DBNull.Value
            data = reader.ReadBytes(length)
        End If
        Return Decode(data)
    End Function

    Private Function Decode(data As Byte()) As Object
        Select Case Id
            Case INTN
                Select Case data.Length
                    Case 1 : Return CLng(data(0))
                    Case 2 : Return CLng(BitConverter.ToInt16(data, 0))
                    Case 4 : Return CLng(BitConverter.ToInt32(data, 0))
                    Case Else : Return BitConverter.ToInt64(data, 0)
                End Select
            Case BITN : Return data(0) <> 0
            Case FLTN
                If data.Length = 4 Then Return CDbl(BitConverter.ToSingle(data, 0))
                Return BitConverter.ToDouble(data, 0)
            Case MONEYN
                If data.Length = 4 Then Return BitConverter.ToInt32(data, 0) / 10000D
                Return (CLng(BitConverter.ToInt32(data, 0)) << 32 Or BitConverter.ToUInt32(data, 4)) / 10000D
            Case DECIMALN, NUMERICN
                Dim magnitude As New BigInteger(data.Skip(1).Concat({CByte(0)}).ToArray())
                Dim value = CDec(magnitude) / CDec(Math.Pow(10, Scale))
                Return If(data(0) = 1, value, -value)
            Case DATETIMN
                If data.Length = 4 Then Return Day0.AddDays(BitConverter.ToUInt16(data, 0)).AddMinutes(BitConverter.ToUInt16(data, 2))
                Return Day0.AddDays(BitConverter.ToInt32(data, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(data, 4) * 10 / 3.0))
            Case DATEN
                Return New Date(1, 1, 1).AddDays(data(0) Or CInt(data(1)) << 8 Or CInt(data(2)) << 16)
            Case TIMEN, DATETIME2N
                Dim timeLength = data.Length - If(Id = DATETIME2N, 3, 0)
                Dim units As Long = 0
                For i = timeLength - 1 To 0 Step -1
                    units = units << 8 Or data(i)
                Next
                Dim time = TimeSpan.FromTicks(CLng(units * Math.Pow(10, 7 - Scale)))
                If Id = TIMEN Then Return time
                Return New Date(1, 1, 1).AddDays(data(timeLength) Or CInt(data(timeLength + 1)) << 8 Or CInt(data(timeLength + 2)) << 16).Add(time)
            Case GUIDN : Return New Guid(data)
            Case BIGVARBIN, BIGBINARY, IMAGE : Return data
            Case Else : Return TextEncoding().GetString(data)
        End Select
    End Function

    ''' <summary>Writes one value in this type (NULL for Nothing or DBNull).</summary>
    Public Sub WriteValue(writer As TdsWriter, value As Object)
        Dim isNull = value Is Nothing OrElse TypeOf value Is DBNull
        If IsPlp Then
            If isNull Then
                writer.WriteInt64(-1)
            Else
                Dim data = ValueBytes(value)
                writer.WriteInt64(data.Length)
                ' A non-empty PLP value is always sent as one chunk after its known total length,
                ' while SQL Server may split such a value into several chunks.
                If data.Length > 0 Then
                    writer.WriteInt32(data.Length)
                    writer.WriteBytes(data)
                End If
                writer.WriteInt32(0)
            End If
        ElseIf IsUShortLength Then
            If isNull Then
                writer.WriteUInt16(&HFFFF)
            Else
                Dim data = ValueBytes(value)
                writer.WriteUInt16(data.Length)
                writer.WriteBytes(data)
            End If
        ElseIf IsLong Then
            If isNull Then
                writer.WriteInt32(-1)
            Else
                Dim data = ValueBytes(value)
                writer.WriteInt32(data.Length)
                writer.WriteBytes(data)
            End If
        ElseIf isNull Then
            writer.WriteByte(0)
        Else
            Dim data = ValueBytes(value)
            writer.WriteByte(data.Length)
            writer.WriteBytes(data)
        End If
    End Sub

    Private Function ValueBytes(value As Object) As Byte()
        Dim inv = CultureInfo.InvariantCulture
        Select Case Id
            Case INTN
                Dim number = ToLong(value)
                Select Case MaxLength
                    Case 1 : Return {CByte(number And &HFF)}
                    Case 2 : Return BitConverter.GetBytes(CShort(number))
                    Case 4 : Return BitConverter.GetBytes(CInt(number))
                    Case Else : Return BitConverter.GetBytes(number)
                End Select
            Case BITN
                If TypeOf value Is String Then Return {CByte(If(Boolean.TryParse(CStr(value), Nothing), If(Boolean.Parse(CStr(value)), 1, 0), If(ToLong(value) <> 0, 1, 0)))}
                Return {CByte(If(Convert.ToDouble(value, inv) <> 0, 1, 0))}
            Case FLTN
                If MaxLength = 4 Then Return BitConverter.GetBytes(Convert.ToSingle(value, inv))
                Return BitConverter.GetBytes(Convert.ToDouble(value, inv))
            Case MONEYN
                Dim scaled = CLng(Math.Round(Convert.ToDecimal(value, inv) * 10000D))
                If MaxLength = 4 Then Return BitConverter.GetBytes(CInt(scaled))
                Return BitConverter.GetBytes(CInt(scaled >> 32)).Concat(BitConverter.GetBytes(CUInt(scaled And &HFFFFFFFFL))).ToArray()
            Case DECIMALN, NUMERICN
                Dim number = Convert.ToDecimal(value, inv)
                Dim magnitude = New BigInteger(Math.Round(Math.Abs(number) * CDec(Math.Pow(10, Scale)))).ToByteArray()
                Dim data(16) As Byte
                data(0) = CByte(If(number < 0, 0, 1))
                Array.Copy(magnitude, 0, data, 1, Math.Min(magnitude.Length, 16))
                Return data
            Case DATETIMN
                Dim moment = ToDate(value)
                If MaxLength = 4 Then
                    Return BitConverter.GetBytes(CUShort((moment.Date - Day0).Days)).Concat(BitConverter.GetBytes(CUShort(moment.TimeOfDay.TotalMinutes))).ToArray()
                End If
                Return BitConverter.GetBytes((moment.Date - Day0).Days).Concat(BitConverter.GetBytes(CUInt(Math.Round(moment.TimeOfDay.TotalMilliseconds * 0.3)))).ToArray()
            Case GUIDN
                If TypeOf value Is Byte() Then Return CType(value, Byte())
                Return Guid.Parse(Convert.ToString(value, inv)).ToByteArray()
            Case BIGVARBIN, BIGBINARY, IMAGE
                If TypeOf value Is Byte() Then Return CType(value, Byte())
                ' A row version kept as a number in SQLite travels as eight big-endian bytes.
                If TypeOf value Is Long Then Return BitConverter.GetBytes(CLng(value)).Reverse().ToArray()
                Return Encoding.UTF8.GetBytes(Convert.ToString(value, inv))
            Case Else
                Return TextEncoding().GetBytes(ToText(value))
        End Select
    End Function

    Private Shared Function ToLong(value As Object) As Long
        If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
        If TypeOf value Is String Then Return CLng(Decimal.Parse(CStr(value), CultureInfo.InvariantCulture))
        Return Convert.ToInt64(value, CultureInfo.InvariantCulture)
    End Function

    Public Shared Function ToDate(value As Object) As Date
        If TypeOf value Is Date Then Return CDate(value)
        Return Date.Parse(Convert.ToString(value, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
    End Function

    Public Shared Function ToText(value As Object) As String
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss.FFF", CultureInfo.InvariantCulture).TrimEnd("."c)
        If TypeOf value Is Byte() Then Return Encoding.UTF8.GetString(CType(value, Byte()))
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function
End Class
