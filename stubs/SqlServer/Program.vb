''' <summary>
''' Stand-in for SQL Server, which cannot be had here. A small TDS 7.4 server on 127.0.0.1 that speaks as much
''' of the protocol as the page's SqlClient sends (PRELOGIN without encryption, LOGIN7, SQL batches and RPC
''' calls of sp_executesql) and runs each statement on SQLite, in the database file given to it; a new
''' database file is first made from the schema file.
''' Usage: SqlServer port database-file schema-file
''' </summary>
Module Program

    Private DatabaseFile As String

    ''' <summary>SQL_Latin1_General_CP1_CI_AS: the collation of every string column and the server's default.</summary>
    Private ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private ReadOnly DateTimeBase As New Date(1900, 1, 1)

    Sub Main(ByVal Args As String())
        DatabaseFile = Args(1)
        If Not File.Exists(DatabaseFile) Then
            Using Con As New SqliteConnection("Data Source=" & DatabaseFile), Cmd As SqliteCommand = Con.CreateCommand()
                Con.Open()
                Cmd.CommandText = File.ReadAllText(Args(2))
                Cmd.ExecuteNonQuery()
            End Using
        End If
        Dim Listener As New TcpListener(IPAddress.Loopback, CInt(Args(0)))
        Listener.Start()
        Do
            Dim Client As TcpClient = Listener.AcceptTcpClient()
            Dim Worker As New Threading.Thread(Sub() Serve(Client))
            Worker.IsBackground = True
            Worker.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal Client As TcpClient)
        Using Client
            Dim Stream As NetworkStream = Client.GetStream()
            Try
                Do
                    Dim Type As Byte
                    Dim Message As Byte() = ReadMessage(Stream, Type)
                    Select Case Type
                        Case &H12 ' PRELOGIN: VERSION, then ENCRYPTION as not supported, so nothing is encrypted
                            Send(Stream, New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 16, 0, 0, 0, 0, 0, 2})
                        Case &H10 ' LOGIN7
                            Send(Stream, LoginAcknowledgement())
                        Case &H1 ' SQL batch: ALL_HEADERS, then the statement
                            Dim HeadersLength As Integer = BitConverter.ToInt32(Message, 0)
                            Send(Stream, Execute(Encoding.Unicode.GetString(Message, HeadersLength, Message.Length - HeadersLength), New Dictionary(Of String, Object), False))
                        Case &H3 ' RPC
                            Send(Stream, ExecuteProcedure(Message))
                    End Select
                Loop
            Catch ex As EndOfStreamException
            Catch ex As IOException
            End Try
        End Using
    End Sub

    Private Function ReadMessage(ByVal Stream As Stream, ByRef Type As Byte) As Byte()
        Dim Message As New MemoryStream()
        Dim Header(7) As Byte
        Do
            Stream.ReadExactly(Header)
            Type = Header(0)
            Dim Data(Header(2) * 256 + Header(3) - 9) As Byte
            Stream.ReadExactly(Data)
            Message.Write(Data)
        Loop Until (Header(1) And 1) = 1
        Return Message.ToArray()
    End Function

    ''' <summary>Sends a tabular result as packets of at most 4096 bytes, the last one marked as the end of the message.</summary>
    Private Sub Send(ByVal Stream As Stream, ByVal Data As Byte())
        Dim Offset As Integer = 0
        Dim PacketId As Integer = 1
        Do
            Dim Size As Integer = Math.Min(4088, Data.Length - Offset)
            Dim Last As Boolean = Offset + Size = Data.Length
            Stream.Write(New Byte() {4, If(Last, 1, 0), (Size + 8) >> 8, (Size + 8) And &HFF, 0, 0, PacketId And &HFF, 0})
            Stream.Write(Data, Offset, Size)
            Offset += Size
            PacketId += 1
            If Last Then Exit Do
        Loop
    End Sub

    Private Function LoginAcknowledgement() As Byte()
        Dim Buffer As New MemoryStream()
        Dim W As New BinaryWriter(Buffer)
        ' ENVCHANGE of the default collation, which SqlClient writes with each string parameter
        W.Write(CByte(&HE3)) : W.Write(CUShort(8)) : W.Write(CByte(7))
        W.Write(CByte(5)) : W.Write(Collation) : W.Write(CByte(0))
        ' LOGINACK: T-SQL, TDS 7.4, program name and version
        Dim Name As String = "SqlServer stand-in"
        W.Write(CByte(&HAD)) : W.Write(CUShort(10 + Name.Length * 2)) : W.Write(CByte(1))
        W.Write(New Byte() {&H74, 0, 0, 4})
        WriteBVarChar(W, Name)
        W.Write(New Byte() {16, 0, 0, 0})
        WriteDone(W, &HFD, 0, 0)
        Return Buffer.ToArray()
    End Function

    ''' <summary>An RPC call of sp_executesql: the statement, the parameter declarations, then each parameter by name.</summary>
    Private Function ExecuteProcedure(ByVal Message As Byte()) As Byte()
        Dim R As New BinaryReader(New MemoryStream(Message))
        R.BaseStream.Position = R.ReadInt32()
        If R.ReadUInt16() <> &HFFFF OrElse R.ReadUInt16() <> 10 Then Return ErrorMessage("Only sp_executesql is served.", True)
        R.ReadUInt16()
        Dim Sql As String = Nothing
        Dim Values As New Dictionary(Of String, Object)
        Dim Index As Integer = 0
        Try
            While R.BaseStream.Position < Message.Length
                Dim Name As String = Encoding.Unicode.GetString(R.ReadBytes(R.ReadByte() * 2))
                R.ReadByte()
                Dim Value As Object = ReadValue(R)
                If Index = 0 Then
                    Sql = Value
                ElseIf Index > 1 Then
                    Values(Name) = Value
                End If
                Index += 1
            End While
        Catch ex As NotSupportedException
            Return ErrorMessage(ex.Message, True)
        End Try
        Return Execute(Sql, Values, True)
    End Function

    Private Function ReadValue(ByVal R As BinaryReader) As Object
        Dim Type As Byte = R.ReadByte()
        Select Case Type
            Case &HE7 ' NVARCHAR: maximum length, collation, then the text, or PLP chunks for nvarchar(max)
                Dim MaxLength As Integer = R.ReadUInt16()
                R.ReadBytes(5)
                If MaxLength = &HFFFF Then
                    If R.ReadInt64() = -1 Then Return DBNull.Value
                    Dim Text As New MemoryStream()
                    Dim Chunk As Integer = R.ReadInt32()
                    While Chunk > 0
                        Text.Write(R.ReadBytes(Chunk))
                        Chunk = R.ReadInt32()
                    End While
                    Return Encoding.Unicode.GetString(Text.ToArray())
                End If
                Dim Length As Integer = R.ReadUInt16()
                If Length = &HFFFF Then Return DBNull.Value
                Return Encoding.Unicode.GetString(R.ReadBytes(Length))
            Case &H6F ' DATETIMN: days since 1900-01-01 and three-hundredths of a second since midnight
                R.ReadByte()
                If R.ReadByte() = 0 Then Return DBNull.Value
                Return DateTimeBase.AddDays(R.ReadInt32()).AddMilliseconds(R.ReadUInt32() * 10.0 / 3)
            Case Else
                Throw New NotSupportedException("Parameters of TDS type 0x" & Hex(Type) & " are not served.")
        End Select
    End Function

    ''' <summary>
    ''' Runs the statements on SQLite and answers with each result set, then the row count; in a procedure
    ''' call the DONE tokens are DONEINPROC and DONEPROC. A statement that fails answers with its message.
    ''' </summary>
    Private Function Execute(ByVal Sql As String, ByVal Values As Dictionary(Of String, Object), ByVal InProcedure As Boolean) As Byte()
        Dim Buffer As New MemoryStream()
        Dim W As New BinaryWriter(Buffer)
        Dim Count As Integer
        Try
            Using Con As New SqliteConnection("Data Source=" & DatabaseFile), Cmd As SqliteCommand = Con.CreateCommand()
                Con.Open()
                Cmd.CommandText = Sql
                For Each Value In Values
                    Cmd.Parameters.AddWithValue(Value.Key, Value.Value)
                Next
                Using Reader As SqliteDataReader = Cmd.ExecuteReader()
                    Do
                        If Reader.FieldCount > 0 Then WriteResultSet(W, Reader, If(InProcedure, &HFF, &HFD))
                    Loop While Reader.NextResult()
                    Count = Reader.RecordsAffected
                End Using
            End Using
        Catch ex As Exception
            Return ErrorMessage(ex.Message, InProcedure)
        End Try
        WriteDone(W, If(InProcedure, &HFE, &HFD), If(Count >= 0, &H10, 0), Math.Max(Count, 0))
        Return Buffer.ToArray()
    End Function

    ''' <summary>
    ''' COLMETADATA, then a ROW token for each row. Columns declared with INT are bigint, with DATE or TIME
    ''' datetime, and the rest nvarchar(4000).
    ''' </summary>
    Private Sub WriteResultSet(ByVal W As BinaryWriter, ByVal Reader As SqliteDataReader, ByVal DoneToken As Byte)
        Dim Types(Reader.FieldCount - 1) As Byte
        W.Write(CByte(&H81)) : W.Write(CUShort(Reader.FieldCount))
        For I As Integer = 0 To Reader.FieldCount - 1
            Dim Declared As String = Reader.GetDataTypeName(I).ToUpperInvariant()
            W.Write(0) : W.Write(CUShort(1))
            If Declared.Contains("INT") Then
                Types(I) = &H26
                W.Write(Types(I)) : W.Write(CByte(8))
            ElseIf Declared.Contains("DATE") OrElse Declared.Contains("TIME") Then
                Types(I) = &H6F
                W.Write(Types(I)) : W.Write(CByte(8))
            Else
                Types(I) = &HE7
                W.Write(Types(I)) : W.Write(CUShort(8000)) : W.Write(Collation)
            End If
            WriteBVarChar(W, Reader.GetName(I))
        Next
        Dim Count As Integer = 0
        While Reader.Read()
            W.Write(CByte(&HD1))
            For I As Integer = 0 To Reader.FieldCount - 1
                If Reader.IsDBNull(I) Then
                    If Types(I) = &HE7 Then W.Write(CUShort(&HFFFF)) Else W.Write(CByte(0))
                ElseIf Types(I) = &H26 Then
                    W.Write(CByte(8)) : W.Write(Reader.GetInt64(I))
                ElseIf Types(I) = &H6F Then
                    Dim Value As Date = Reader.GetDateTime(I)
                    W.Write(CByte(8)) : W.Write((Value.Date - DateTimeBase).Days) : W.Write(CUInt(Value.TimeOfDay.TotalMilliseconds * 0.3))
                Else
                    Dim Text As Byte() = Encoding.Unicode.GetBytes(Reader.GetString(I))
                    W.Write(CUShort(Text.Length)) : W.Write(Text)
                End If
            Next
            Count += 1
        End While
        WriteDone(W, DoneToken, &H11, Count, &HC1)
    End Sub

    ''' <summary>An ERROR token (number 50000, state 1, class 16) and a DONE marked as failed.</summary>
    Private Function ErrorMessage(ByVal Text As String, ByVal InProcedure As Boolean) As Byte()
        Dim Buffer As New MemoryStream()
        Dim W As New BinaryWriter(Buffer)
        W.Write(CByte(&HAA)) : W.Write(CUShort(14 + Text.Length * 2))
        W.Write(50000) : W.Write(CByte(1)) : W.Write(CByte(16))
        W.Write(CUShort(Text.Length)) : W.Write(Encoding.Unicode.GetBytes(Text))
        W.Write(CByte(0)) : W.Write(CByte(0)) : W.Write(0)
        WriteDone(W, If(InProcedure, &HFE, &HFD), 2, 0)
        Return Buffer.ToArray()
    End Function

    ''' <summary>A DONE token; Command is the statement's kind (&HC1 for a SELECT, whose count SqlClient takes as rows read).</summary>
    Private Sub WriteDone(ByVal W As BinaryWriter, ByVal Token As Byte, ByVal Status As Integer, ByVal Count As Long, Optional ByVal Command As Integer = 0)
        W.Write(Token) : W.Write(CUShort(Status)) : W.Write(CUShort(Command)) : W.Write(Count)
    End Sub

    Private Sub WriteBVarChar(ByVal W As BinaryWriter, ByVal Text As String)
        W.Write(CByte(Text.Length)) : W.Write(Encoding.Unicode.GetBytes(Text))
    End Sub

End Module
