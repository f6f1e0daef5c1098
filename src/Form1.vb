''' <summary>
''' Main window. Search opens the serial port and runs the scan on a background thread while
''' SearchResult is open; SearchResult's timer reads the scan state below.
''' </summary>
Public Class Form1
    Public ModBusBaudRate As Integer
    ''' <summary>0 is Modbus RTU, any other value Modbus ASCII.</summary>
    Public ModBusType As Integer
    ''' <summary>The ID stage's progress, 0 to 255; 255 unlocks SearchResult's node choice.</summary>
    Public SearchProgress As Integer
    Public CurrentStep As Integer
    Public TotalSteps As Integer
    ''' <summary>The IDs that answered, in the order found; modbusQTY counts them.</summary>
    Public modbusQTY As Integer
    Public ModbusID(254) As Integer
    ''' <summary>
    ''' The chosen node's map: each item found goes in at index xxxQTY, then xxxQTY counts it.
    ''' Addresses are zero-based offsets; SupportFC holds function codes in the order found.
    ''' </summary>
    Public InputRegsQTY As Integer
    Public InputRegisters(9998) As Integer
    Public InputRegValue(9998) As UInt16
    Public HoldingRegsQTY As Integer
    Public HoldingRegisters(9998) As Integer
    Public HoldRegValue(9998) As UInt16
    Public HoldingWritable(9998) As Boolean
    Public DiscreteInputsQTY As Integer
    Public DiscreteInputs(9998) As Integer
    Public DiscreteInputRegValue(9998) As Boolean
    Public CoilQTY As Integer
    Public Coils(9998) As Integer
    Public CoilRegValue(9998) As Boolean
    Public CoilWritable(9998) As Boolean
    Public FC_QTY As Integer
    Public SupportFC(23) As Integer
    ''' <summary>The offset (0 to 9998) or function code (0 to 23) each stage is trying.</summary>
    Public SearchProgress4InputReg As Integer
    Public SearchProgress4HoldingReg As Integer
    Public SearchProgress4DiscreteInput As Integer
    Public SearchProgress4Coil As Integer
    Public SearchProgress4FC As Integer

    Private Port As System.IO.Ports.SerialPort
    Private ResultDialog As SearchResult

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbPort.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames())
        If cmbPort.Items.Count > 0 Then cmbPort.SelectedIndex = 0
        cmbBaudRate.Text = "9600"
        cmbModbusType.SelectedIndex = 0
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            Port = New System.IO.Ports.SerialPort(cmbPort.Text, CInt(cmbBaudRate.Text))
            ' Silence that long ends a reply: the request's own time on the line (up to 27
            ' characters of 11 bits) and 50 ms for the slave to answer.
            Port.ReadTimeout = 50 + 300000 \ Port.BaudRate
            Port.Open()
        Catch ex As Exception
            MsgBox("The serial port " & cmbPort.Text & " cannot be opened: " & ex.Message, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try
        ModBusBaudRate = Port.BaudRate
        ModBusType = cmbModbusType.SelectedIndex
        SearchProgress = 0
        CurrentStep = 0
        TotalSteps = 255
        modbusQTY = 0
        InputRegsQTY = 0
        HoldingRegsQTY = 0
        DiscreteInputsQTY = 0
        CoilQTY = 0
        FC_QTY = 0
        ResultDialog = New SearchResult
        Dim scanThread As New System.Threading.Thread(AddressOf Scan)
        scanThread.IsBackground = True
        scanThread.Start()
        ResultDialog.ShowDialog(Me)
        ' Closing the dialog clears IamOpen, which ends the scan.
        scanThread.Join()
        Port.Close()
        ResultDialog.Dispose()
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Register.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' True only when SN is the serial number of the company name in Register.CompanyName_R: the
    ''' CRC-64 (polynomial C96C5795D7870F42, from all ones) of the trimmed, upper-case name. Otherwise
    ''' the user is told that the serial number is not valid.
    ''' </summary>
    Public Function VerifySerialNumber(ByVal SN As ULong) As Boolean
        Dim name As String = UCase(Trim(Register.CompanyName_R))
        If name <> "" AndAlso SN = Checksum(System.Text.Encoding.UTF8.GetBytes(name), ULong.MaxValue, &HC96C5795D7870F42UL) Then Return True
        MsgBox("The serial number is not valid for this company name.", MsgBoxStyle.Exclamation, "Register")
        Return False
    End Function

    ''' <summary>
    ''' Runs on the scan thread: probes slave IDs 1 to 255 with one request each and records every ID
    ''' that answers, normally or with an exception; then, until the dialog closes, maps each node
    ''' chosen in it. Stop ends the probing or a mapping early.
    ''' </summary>
    Private Sub Scan()
        For id As Integer = 1 To 255
            If Halted() Then Exit For
            CurrentStep = id
            If Request(id, 3, 0, 0, 0, 1) IsNot Nothing Then
                ModbusID(modbusQTY) = id
                modbusQTY = modbusQTY + 1
            End If
            SearchProgress = id
        Next
        SearchProgress = 255
        Dim mappedIndex As Integer = -1
        Do While ResultDialog.IamOpen
            If ResultDialog.SelectIDClick AndAlso ResultDialog.SelectID_index <> mappedIndex Then
                mappedIndex = ResultDialog.SelectID_index
                ' The choice's handler resets the counts after it sets the index: let it finish.
                System.Threading.Thread.Sleep(200)
                MapNode(ModbusID(mappedIndex))
            Else
                System.Threading.Thread.Sleep(50)
            End If
        Loop
    End Sub

    Private Function Halted() As Boolean
        Return ResultDialog.StopSearch OrElse Not ResultDialog.IamOpen
    End Function

    ''' <summary>
    ''' Maps one node, one offset at a time: input registers, holding registers (writable when the
    ''' value read, written back, is answered normally), discrete inputs, coils (likewise), then
    ''' function codes 0 to 23. Every stage counter ends at its end, also after Stop.
    ''' </summary>
    Private Sub MapNode(ByVal id As Integer)
        SearchProgress4InputReg = 0
        SearchProgress4HoldingReg = 0
        SearchProgress4DiscreteInput = 0
        SearchProgress4Coil = 0
        SearchProgress4FC = 0
        MapStage(id, 4, SearchProgress4InputReg,
            Sub(offset, reply)
                InputRegisters(InputRegsQTY) = offset
                InputRegValue(InputRegsQTY) = reply(3) * 256 + reply(4)
                InputRegsQTY = InputRegsQTY + 1
            End Sub)
        MapStage(id, 3, SearchProgress4HoldingReg,
            Sub(offset, reply)
                HoldingRegisters(HoldingRegsQTY) = offset
                HoldRegValue(HoldingRegsQTY) = reply(3) * 256 + reply(4)
                HoldingWritable(HoldingRegsQTY) = Normal(Request(id, 6, offset >> 8, offset And 255, reply(3), reply(4)), 6)
                HoldingRegsQTY = HoldingRegsQTY + 1
            End Sub)
        MapStage(id, 2, SearchProgress4DiscreteInput,
            Sub(offset, reply)
                DiscreteInputs(DiscreteInputsQTY) = offset
                DiscreteInputRegValue(DiscreteInputsQTY) = (reply(3) And 1) = 1
                DiscreteInputsQTY = DiscreteInputsQTY + 1
            End Sub)
        MapStage(id, 1, SearchProgress4Coil,
            Sub(offset, reply)
                Coils(CoilQTY) = offset
                CoilRegValue(CoilQTY) = (reply(3) And 1) = 1
                CoilWritable(CoilQTY) = Normal(Request(id, 5, offset >> 8, offset And 255, If(CoilRegValue(CoilQTY), 255, 0), 0), 5)
                CoilQTY = CoilQTY + 1
            End Sub)
        For fc As Integer = 0 To 23
            If Halted() Then Exit For
            SearchProgress4FC = fc
            Dim answer As Byte() = Request(id, fc, ProbeData(fc))
            ' Exception 01 is "illegal function"; any other answer shows the code is supported.
            If answer IsNot Nothing AndAlso Not (answer(1) = (fc Or &H80) AndAlso answer(2) = 1) Then
                SupportFC(FC_QTY) = fc
                FC_QTY = FC_QTY + 1
            End If
        Next
        SearchProgress4InputReg = 9998
        SearchProgress4HoldingReg = 9998
        SearchProgress4DiscreteInput = 9998
        SearchProgress4Coil = 9998
        SearchProgress4FC = 23
    End Sub

    ''' <summary>
    ''' Reads offsets 0 to 9998 of node id one at a time with function code fc, progress following
    ''' the offset, and hands each one answered normally to found with its reply.
    ''' </summary>
    Private Sub MapStage(ByVal id As Integer, ByVal fc As Integer, ByRef progress As Integer, ByVal found As Action(Of Integer, Byte()))
        For offset As Integer = 0 To 9998
            If Halted() Then Exit For
            progress = offset
            Dim reply As Byte() = Request(id, fc, offset >> 8, offset And 255, 0, 1)
            If Normal(reply, fc) Then found(offset, reply)
        Next
    End Sub

    Private Shared Function Normal(ByVal reply As Byte(), ByVal fc As Integer) As Boolean
        Return reply IsNot Nothing AndAlso reply(1) = fc
    End Function

    ''' <summary>
    ''' A request for each function code that changes nothing on the node: a read of one item, a
    ''' write-back of the first coil or holding register found, a write of no items, or a mask
    ''' write that keeps every bit. Other codes send four zero bytes.
    ''' </summary>
    Private Function ProbeData(ByVal fc As Integer) As Integer()
        Select Case fc
            Case 1 To 4
                Return {0, 0, 0, 1}
            Case 5
                If CoilQTY > 0 Then Return {Coils(0) >> 8, Coils(0) And 255, If(CoilRegValue(0), 255, 0), 0}
            Case 6
                If HoldingRegsQTY > 0 Then Return {HoldingRegisters(0) >> 8, HoldingRegisters(0) And 255, HoldRegValue(0) >> 8, HoldRegValue(0) And 255}
            Case 7, 11, 12, 17
                Return {}
            Case 15, 16
                Return {0, 0, 0, 0, 0}
            Case 20, 21
                Return {0}
            Case 22
                Return {0, 0, 255, 255, 0, 0}
            Case 23
                Return {0, 0, 0, 1, 0, 0, 0, 0, 0}
        End Select
        Return {0, 0, 0, 0}
    End Function

    ''' <summary>
    ''' Sends one request and returns the reply's slave ID, function code and data, or Nothing when no
    ''' whole reply from that slave with a good CRC (RTU) or LRC (ASCII) comes back in time.
    ''' </summary>
    Private Function Request(ByVal id As Integer, ByVal fc As Integer, ByVal ParamArray data() As Integer) As Byte()
        Dim frame As New List(Of Byte) From {CByte(id), CByte(fc)}
        For Each value In data
            frame.Add(CByte(value))
        Next
        Dim reply As New List(Of Byte)
        Port.DiscardInBuffer()
        Try
            If ModBusType = 0 Then
                Dim crc As ULong = Checksum(frame, &HFFFFUL, &HA001UL)
                frame.Add(CByte(crc And &HFFUL))
                frame.Add(CByte(crc >> 8))
                Port.Write(frame.ToArray(), 0, frame.Count)
                ' The reply is read as far as its function code says it reaches.
                Do While reply.Count < 3 OrElse reply.Count < RtuReplyLength(reply)
                    reply.Add(CByte(Port.ReadByte()))
                Loop
                ' The CRC over a whole frame, its own CRC included, is 0.
                If Checksum(reply, &HFFFFUL, &HA001UL) <> 0 Then Return Nothing
                reply.RemoveRange(reply.Count - 2, 2)
            Else
                Dim sum As Integer = 0
                For Each b In frame
                    sum = sum + b
                Next
                frame.Add(CByte((256 - (sum And 255)) And 255))
                Port.Write(":" & BitConverter.ToString(frame.ToArray()).Replace("-", "") & vbCrLf)
                Dim text As String = ""
                Do Until text.EndsWith(vbLf)
                    text = text & ChrW(Port.ReadByte())
                Loop
                ' ':', two hex digits a byte, CR LF; the bytes and their LRC add up to 0.
                text = text.Substring(Math.Max(text.LastIndexOf(":"c), 0))
                If Not text.StartsWith(":") OrElse text.Length Mod 2 = 0 Then Return Nothing
                sum = 0
                For i As Integer = 1 To text.Length - 3 Step 2
                    reply.Add(Convert.ToByte(text.Substring(i, 2), 16))
                    sum = sum + reply(reply.Count - 1)
                Next
                If (sum And 255) <> 0 Then Return Nothing
                reply.RemoveAt(reply.Count - 1)
            End If
        Catch ex As TimeoutException
            Return Nothing
        Catch ex As FormatException
            Return Nothing
        End Try
        If reply.Count < 3 OrElse reply(0) <> id OrElse (reply(1) And &H7F) <> fc Then Return Nothing
        Return reply.ToArray()
    End Function

    ''' <summary>
    ''' The length of a whole RTU reply, from its first three bytes: an exception or a normal reply
    ''' of a fixed size, else 3 + the byte count + 2.
    ''' </summary>
    Private Shared Function RtuReplyLength(ByVal reply As List(Of Byte)) As Integer
        Select Case reply(1)
            Case Is >= &H80, 7
                Return 5
            Case 5, 6, 8, 11, 15, 16
                Return 8
            Case 22
                Return 10
            Case Else
                Return 5 + reply(2)
        End Select
    End Function

    ''' <summary>
    ''' A reflected CRC, bit by bit: the Modbus CRC-16 starts at FFFF with polynomial A001.
    ''' </summary>
    Private Shared Function Checksum(ByVal bytes As IEnumerable(Of Byte), ByVal crc As ULong, ByVal polynomial As ULong) As ULong
        For Each b In bytes
            crc = crc Xor b
            For bit As Integer = 1 To 8
                If (crc And 1UL) = 1UL Then
                    crc = (crc >> 1) Xor polynomial
                Else
                    crc = crc >> 1
                End If
            Next
        Next
        Return crc
    End Function

End Class
