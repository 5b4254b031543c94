' Stand-in for SQL Server: a small server on a loopback port that speaks SQL Server's wire
' protocol (TDS 7.4) as far as the module's SqlClient needs - PRELOGIN without encryption,
' LOGIN7, SQL batches and sp_executesql RPC calls - and runs the SQL it receives, unchanged, on a
' SQLite database file. Results go back as column metadata and rows (integers, floats, text,
' NULL); a failing statement goes back as an error token with SQLite's message.
'   SqlServer PORT DATABASE-FILE
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.Data.Sqlite

Module Program

    ' Packet types
    Private Const SQL_BATCH As Byte = 1
    Private Const RPC As Byte = 3
    Private Const TABULAR_RESULT As Byte = 4
    Private Const ATTENTION As Byte = 6
    Private Const LOGIN7 As Byte = 16
    Private Const PRELOGIN As Byte = 18
    ' Tokens
    Private Const COLMETADATA As Byte = &H81
    Private Const ERROR_TOKEN As Byte = &HAA
    Private Const LOGINACK As Byte = &HAD
    Private Const ROW As Byte = &HD1
    Private Const ENVCHANGE As Byte = &HE3
    Private Const DONE As Byte = &HFD
    Private Const DONEPROC As Byte = &HFE
    Private Const DONEINPROC As Byte = &HFF
    ' DONE status bits
    Private Const DONE_MORE As UShort = &H1
    Private Const DONE_ERROR As UShort = &H2
    Private Const DONE_COUNT As UShort = &H10
    Private Const DONE_ATTN As UShort = &H20
    ' Data types
    Private Const INTN As Byte = &H26
    Private Const BITN As Byte = &H68
    Private Const FLTN As Byte = &H6D
    Private Const BIGVARCHR As Byte = &HA7
    Private Const BIGCHAR As Byte = &HAF
    Private Const NVARCHAR As Byte = &HE7
    Private Const NCHAR As Byte = &HEF
    Private Const SP_EXECUTESQL As UShort = 10
    ' Latin1_General_CI_AS, whose code page is 1252.
    Private ReadOnly abCollation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private sDatabase As String

    Sub Main(ByVal args As String())
        ' The server listens only on the loopback address, unlike SQL Server, which can take
        ' connections on any interface.
        Dim oListener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        sDatabase = Path.GetFullPath(args(1))
        oListener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1," & args(0) & " over " & sDatabase)
        Do
            Dim oClient As TcpClient = oListener.AcceptTcpClient()
            Dim oThread As New Threading.Thread(Sub() Serve(oClient)) With {.IsBackground = True}
            oThread.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal poClient As TcpClient)
        Using oStream As NetworkStream = poClient.GetStream(), oDatabase As New SqliteConnection("Data Source=" & sDatabase)
            oDatabase.Open()
            Try
                Do
                    Dim bType As Byte
                    Dim abMessage As Byte() = ReadMessage(oStream, bType)
                    If abMessage Is Nothing Then Exit Do
                    ' Any other packet type gets no reply at all, so the client waits. SQL Server
                    ' answers every request it receives.
                    Select Case bType
                        Case PRELOGIN
                            Send(oStream, PreloginResponse())
                        Case LOGIN7
                            Send(oStream, LoginResponse())
                        Case SQL_BATCH
                            Dim iStart As Integer = BitConverter.ToInt32(abMessage, 0)
                            Send(oStream, Execute(oDatabase, Encoding.Unicode.GetString(abMessage, iStart, abMessage.Length - iStart), New List(Of SqliteParameter), False))
                        Case RPC
                            Send(oStream, ExecuteRpc(oDatabase, abMessage))
                        Case ATTENTION
                            ' Each request here has already been answered in full before the next
                            ' one is read, so an attention is only acknowledged. SQL Server stops
                            ' the running request before acknowledging.
                            Send(oStream, DoneToken(DONE, DONE_ATTN, 0))
                    End Select
                Loop
            Catch ex As IOException
                ' The client went away.
            End Try
        End Using
        poClient.Close()
    End Sub

    ' One message: the packets up to the one marked end of message.
    Private Function ReadMessage(ByVal poStream As Stream, ByRef pbType As Byte) As Byte()
        Dim oMessage As New MemoryStream
        Dim abHeader(7) As Byte
        Do
            If Not ReadExactly(poStream, abHeader) Then Return Nothing
            pbType = abHeader(0)
            Dim abBody((abHeader(2) * 256 + abHeader(3)) - 9) As Byte
            If Not ReadExactly(poStream, abBody) Then Return Nothing
            oMessage.Write(abBody, 0, abBody.Length)
        Loop Until (abHeader(1) And 1) = 1
        Return oMessage.ToArray()
    End Function

    Private Function ReadExactly(ByVal poStream As Stream, ByVal pabBuffer As Byte()) As Boolean
        Dim iRead As Integer = 0
        While iRead < pabBuffer.Length
            Dim iCount As Integer = poStream.Read(pabBuffer, iRead, pabBuffer.Length - iRead)
            If iCount = 0 Then Return False
            iRead += iCount
        End While
        Return True
    End Function

    ' A tabular result, in packets of at most 4096 bytes.
    Private Sub Send(ByVal poStream As Stream, ByVal pabMessage As Byte())
        Dim iOffset As Integer = 0
        Dim bPacket As Byte = 1
        Do
            Dim iLength As Integer = Math.Min(4088, pabMessage.Length - iOffset)
            Dim bLast As Boolean = iOffset + iLength = pabMessage.Length
            Dim abHeader As Byte() = {TABULAR_RESULT, CByte(If(bLast, 1, 0)), CByte((iLength + 8) >> 8), CByte((iLength + 8) And 255), 0, 0, bPacket, 0}
            poStream.Write(abHeader, 0, 8)
            poStream.Write(pabMessage, iOffset, iLength)
            iOffset += iLength
            bPacket = CByte((bPacket + 1) Mod 256)
            If bLast Then Exit Do
        Loop
        poStream.Flush()
    End Sub

    ' VERSION, ENCRYPTION (not supported, so nothing is encrypted), INSTOPT and MARS.
    Private Function PreloginResponse() As Byte()
        Dim aoOptions As Byte()() = {New Byte() {0, 15, 0, 7, &HD0, 0, 0}, New Byte() {1, 2}, New Byte() {2, 0}, New Byte() {4, 0}}
        Dim oOut As New MemoryStream
        Dim iOffset As Integer = aoOptions.Length * 5 + 1
        For Each abOption As Byte() In aoOptions
            Dim iLength As Integer = abOption.Length - 1
            oOut.Write(New Byte() {abOption(0), CByte(iOffset >> 8), CByte(iOffset And 255), CByte(iLength >> 8), CByte(iLength And 255)}, 0, 5)
            iOffset += iLength
        Next
        oOut.WriteByte(&HFF)
        For Each abOption As Byte() In aoOptions
            oOut.Write(abOption, 1, abOption.Length - 1)
        Next
        Return oOut.ToArray()
    End Function

    ' Any login is accepted: the database, the collation, then LOGINACK for TDS 7.4.
    Private Function LoginResponse() As Byte()
        Dim oOut As New MemoryStream
        Dim oWriter As New BinaryWriter(oOut)
        Dim oToken As New BinaryWriter(New MemoryStream)
        oToken.Write(CByte(1))
        ' The database is always reported as ThermoChart, whatever database the LOGIN7 message
        ' asked for. SQL Server switches to the requested database.
        WriteBVarChar(oToken, "ThermoChart")
        WriteBVarChar(oToken, "master")
        WriteToken(oWriter, ENVCHANGE, oToken)
        oToken = New BinaryWriter(New MemoryStream)
        oToken.Write(CByte(7))
        oToken.Write(CByte(abCollation.Length))
        oToken.Write(abCollation)
        oToken.Write(CByte(0))
        WriteToken(oWriter, ENVCHANGE, oToken)
        oToken = New BinaryWriter(New MemoryStream)
        oToken.Write(CByte(1))
        oToken.Write(New Byte() {&H74, 0, 0, 4})
        WriteBVarChar(oToken, "SQL Server stand-in")
        oToken.Write(New Byte() {15, 0, 7, &HD0})
        WriteToken(oWriter, LOGINACK, oToken)
        oWriter.Write(DoneToken(DONE, 0, 0))
        Return oOut.ToArray()
    End Function

    Private Sub WriteToken(ByVal poWriter As BinaryWriter, ByVal pbToken As Byte, ByVal poToken As BinaryWriter)
        Dim abToken As Byte() = CType(poToken.BaseStream, MemoryStream).ToArray()
        poWriter.Write(pbToken)
        poWriter.Write(CUShort(abToken.Length))
        poWriter.Write(abToken)
    End Sub

    Private Sub WriteBVarChar(ByVal poWriter As BinaryWriter, ByVal psText As String)
        poWriter.Write(CByte(psText.Length))
        poWriter.Write(Encoding.Unicode.GetBytes(psText))
    End Sub

    Private Function DoneToken(ByVal pbToken As Byte, ByVal piStatus As UShort, ByVal plCount As Long) As Byte()
        Dim oOut As New MemoryStream
        Dim oWriter As New BinaryWriter(oOut)
        oWriter.Write(pbToken)
        oWriter.Write(piStatus)
        oWriter.Write(CUShort(0))
        oWriter.Write(plCount)
        Return oOut.ToArray()
    End Function

    ' sp_executesql: the statement, the parameter declarations (not needed by SQLite), then the
    ' parameters' values under their @ names.
    Private Function ExecuteRpc(ByVal poDatabase As SqliteConnection, ByVal pabMessage As Byte()) As Byte()
        Dim oReader As New BinaryReader(New MemoryStream(pabMessage))
        oReader.BaseStream.Position = oReader.ReadInt32()
        Dim iNameLength As UShort = oReader.ReadUInt16()
        Dim sProcedure As String
        If iNameLength = &HFFFF Then
            Dim iProcId As UShort = oReader.ReadUInt16()
            sProcedure = If(iProcId = SP_EXECUTESQL, "sp_executesql", "procedure " & iProcId)
        Else
            sProcedure = Encoding.Unicode.GetString(oReader.ReadBytes(iNameLength * 2))
        End If
        If Not sProcedure.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Return ErrorResult("The stand-in runs only sp_executesql, not " & sProcedure, True)
        End If
        oReader.ReadUInt16()
        Dim sStatement As String = Nothing
        Dim oParameters As New List(Of SqliteParameter)
        Dim iIndex As Integer = 0
        While oReader.BaseStream.Position < oReader.BaseStream.Length
            Dim sName As String = Encoding.Unicode.GetString(oReader.ReadBytes(oReader.ReadByte() * 2))
            ' The status flags are skipped, so OUTPUT parameters are run as plain inputs and no
            ' RETURNVALUE token is sent back, unlike SQL Server.
            oReader.ReadByte()
            Dim oValue As Object
            Try
                oValue = ReadValue(oReader)
            Catch ex As NotSupportedException
                Return ErrorResult(ex.Message, True)
            End Try
            If iIndex = 0 Then
                sStatement = CStr(oValue)
            ElseIf iIndex > 1 Then
                oParameters.Add(New SqliteParameter(sName, oValue))
            End If
            iIndex += 1
        End While
        Return Execute(poDatabase, sStatement, oParameters, True)
    End Function

    ' A parameter's TYPE_INFO and value.
    Private Function ReadValue(ByVal poReader As BinaryReader) As Object
        Dim bType As Byte = poReader.ReadByte()
        Select Case bType
            Case INTN, FLTN, BITN
                poReader.ReadByte()
                Select Case poReader.ReadByte()
                    Case 0 : Return DBNull.Value
                    Case 1 : Return If(bType = BITN, CObj(poReader.ReadByte() <> 0), CObj(CLng(poReader.ReadByte())))
                    Case 2 : Return CLng(poReader.ReadInt16())
                    Case 4 : Return If(bType = FLTN, CObj(CDbl(poReader.ReadSingle())), CObj(CLng(poReader.ReadInt32())))
                    Case Else : Return If(bType = FLTN, CObj(poReader.ReadDouble()), CObj(poReader.ReadInt64()))
                End Select
            Case NVARCHAR, NCHAR, BIGVARCHR, BIGCHAR
                Dim iMaxLength As UShort = poReader.ReadUInt16()
                poReader.ReadBytes(5)
                Dim oEncoding As Encoding = If(bType = NVARCHAR OrElse bType = NCHAR, Encoding.Unicode, Encoding.Latin1)
                If iMaxLength <> &HFFFF Then
                    Dim iLength As UShort = poReader.ReadUInt16()
                    If iLength = &HFFFF Then Return DBNull.Value
                    Return oEncoding.GetString(poReader.ReadBytes(iLength))
                End If
                ' PLP: the total length (all ones for NULL), then chunks up to one of length 0.
                If poReader.ReadUInt64() = ULong.MaxValue Then Return DBNull.Value
                Dim oText As New MemoryStream
                Do
                    Dim iChunk As Integer = poReader.ReadInt32()
                    If iChunk = 0 Then Exit Do
                    oText.Write(poReader.ReadBytes(iChunk), 0, iChunk)
                Loop
                Return oEncoding.GetString(oText.ToArray())
            Case Else
                Throw New NotSupportedException("The stand-in takes no parameter of TDS type 0x" & bType.ToString("X2"))
        End Select
    End Function

    ' Each result set as COLMETADATA and ROW tokens; a failing statement as an error token.
    Private Function Execute(ByVal poDatabase As SqliteConnection, ByVal psSql As String, ByVal poParameters As List(Of SqliteParameter), ByVal pbRpc As Boolean) As Byte()
        Dim oOut As New MemoryStream
        Dim oWriter As New BinaryWriter(oOut)
        Try
            Using oCommand As SqliteCommand = poDatabase.CreateCommand()
                oCommand.CommandText = psSql
                oCommand.Parameters.AddRange(poParameters)
                Using oReader As SqliteDataReader = oCommand.ExecuteReader()
                    Do
                        If oReader.FieldCount > 0 Then
                            Dim oRows As New List(Of Object())
                            While oReader.Read()
                                Dim aoValues(oReader.FieldCount - 1) As Object
                                oReader.GetValues(aoValues)
                                oRows.Add(aoValues)
                            End While
                            WriteResult(oWriter, oReader, oRows)
                            oWriter.Write(DoneToken(If(pbRpc, DONEINPROC, DONE), DONE_MORE Or DONE_COUNT, oRows.Count))
                        End If
                    Loop While oReader.NextResult()
                    Dim lAffected As Long = Math.Max(oReader.RecordsAffected, 0)
                    ' No RETURNSTATUS token comes before DONEPROC, whereas SQL Server sends one
                    ' for each RPC call.
                    oWriter.Write(DoneToken(If(pbRpc, DONEPROC, DONE), DONE_COUNT, lAffected))
                End Using
            End Using
        Catch ex As SqliteException
            Return ErrorResult(ex.Message, pbRpc)
        End Try
        Return oOut.ToArray()
    End Function

    ' A column is an integer when all its values are, a float when all are numbers, else text.
    Private Sub WriteResult(ByVal poWriter As BinaryWriter, ByVal poReader As SqliteDataReader, ByVal poRows As List(Of Object()))
        Dim iColumns As Integer = poReader.FieldCount
        Dim abTypes(iColumns - 1) As Byte
        poWriter.Write(COLMETADATA)
        poWriter.Write(CUShort(iColumns))
        For i As Integer = 0 To iColumns - 1
            abTypes(i) = INTN
            For Each aoValues As Object() In poRows
                If TypeOf aoValues(i) Is Double AndAlso abTypes(i) = INTN Then abTypes(i) = FLTN
                If Not (TypeOf aoValues(i) Is Long OrElse TypeOf aoValues(i) Is Double OrElse TypeOf aoValues(i) Is DBNull) Then abTypes(i) = NVARCHAR
            Next
            ' Each column is marked nullable with user type 0, whatever its constraints in the
            ' SQLite schema.
            poWriter.Write(0UI)
            poWriter.Write(CUShort(1))
            poWriter.Write(abTypes(i))
            If abTypes(i) = NVARCHAR Then
                poWriter.Write(UShort.MaxValue)
                poWriter.Write(abCollation)
            Else
                poWriter.Write(CByte(8))
            End If
            Dim sName As String = poReader.GetName(i)
            WriteBVarChar(poWriter, If(sName.Length > 255, sName.Substring(0, 255), sName))
        Next
        For Each aoValues As Object() In poRows
            poWriter.Write(ROW)
            For i As Integer = 0 To iColumns - 1
                Dim oValue As Object = aoValues(i)
                If abTypes(i) = NVARCHAR Then
                    If TypeOf oValue Is DBNull Then
                        poWriter.Write(ULong.MaxValue)
                    Else
                        Dim abText As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(oValue, Globalization.CultureInfo.InvariantCulture))
                        poWriter.Write(CULng(abText.Length))
                        If abText.Length > 0 Then
                            poWriter.Write(abText.Length)
                            poWriter.Write(abText)
                        End If
                        poWriter.Write(0)
                    End If
                ElseIf TypeOf oValue Is DBNull Then
                    poWriter.Write(CByte(0))
                Else
                    poWriter.Write(CByte(8))
                    If abTypes(i) = INTN Then poWriter.Write(CLng(oValue)) Else poWriter.Write(Convert.ToDouble(oValue))
                End If
            Next
        Next
    End Sub

    ' An error of severity 16, so the client raises a SqlException with this message.
    Private Function ErrorResult(ByVal psMessage As String, ByVal pbRpc As Boolean) As Byte()
        Dim oOut As New MemoryStream
        Dim oWriter As New BinaryWriter(oOut)
        Dim oToken As New BinaryWriter(New MemoryStream)
        oToken.Write(50000)
        oToken.Write(CByte(1))
        oToken.Write(CByte(16))
        oToken.Write(CUShort(psMessage.Length))
        oToken.Write(Encoding.Unicode.GetBytes(psMessage))
        WriteBVarChar(oToken, "127.0.0.1")
        WriteBVarChar(oToken, "")
        oToken.Write(1)
        WriteToken(oWriter, ERROR_TOKEN, oToken)
        oWriter.Write(DoneToken(If(pbRpc, DONEPROC, DONE), DONE_ERROR, 0))
        Return oOut.ToArray()
    End Function

End Module
