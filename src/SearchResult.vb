''' <summary>
''' Shows the results of a Modbus device search that runs elsewhere, reading its progress and
''' findings from shared members of Form1. Timer1 polls every 100 ms: it mirrors
''' Form1.SearchProgress into the progress bar, appends at most one newly found slave ID per tick,
''' and unlocks cmbWhichNode once the bar reaches 255. Picking a node resets Form1's per-node
''' counters and this form's last* cursors together. After that, each tick copies at most one new
''' input register, holding register, discrete input, coil and function code into per-node result
''' arrays indexed by the combo position. btnSaveResult later walks those arrays for every found ID
''' and writes a text report.
''' </summary>
Public Class SearchResult
    ''' <summary>
    ''' Starts True and is cleared both by the OK button and by FormClosed, so every way of closing
    ''' the dialog leaves it False.
    ''' </summary>
    Public IamOpen As Boolean = True
    ''' <summary>
    ''' Stays False until a node is picked in cmbWhichNode while the bar is at 255. While it is
    ''' False, the timer only tracks slave IDs and never touches the per-node lists or result
    ''' arrays.
    ''' </summary>
    Public SelectIDClick As Boolean = False
    ''' <summary>
    ''' Holds the combo position of the chosen node. Combo items and the ID list are appended in the
    ''' same tick from Form1.ModbusID in the same order, so this index also selects the matching
    ''' ModbusID entry and the first dimension of every Result_ array.
    ''' </summary>
    Public SelectID_index As Integer
    ''' <summary>
    ''' Set True by btnStop and reset to False by Load and by each accepted node selection.
    ''' </summary>
    Public StopSearch As Boolean
    ''' <summary>
    ''' These cursors count how many entries of each Form1 list have already been shown. Each tick
    ''' compares one against the matching Form1 count and copies only the next entry, so a list
    ''' grows by at most one item per tick.
    ''' </summary>
    Dim lastModbusQty As Integer = 0
    Dim lastInputRegsQTY As Integer = 0
    Dim lastHoldingRegsQTY As Integer = 0
    Dim lastDiscretInputQTY As Integer = 0
    Dim lastCoilQTY As Integer = 0
    Dim lastFC_QTY As Integer = 0

    ''' <summary>
    ''' Per-node result tables: the first index is the combo position (0 to 255) and the second is
    ''' discovery order (0 to 9998). Addresses are stored as zero-based offsets and only turned into
    ''' 1/10001/30001/40001-style numbers when listed or saved.
    ''' </summary>
    Dim Result_Modbus_InputRegAddr(255, 9998) As Integer
    Dim Result_Modbus_InputRegValue(255, 9998) As UInt16
    Dim Result_Modbus_HoldingRegAddr(255, 9998) As Integer
    Dim Result_Modbus_HoldingRegValue(255, 9998) As UInt16
    Dim Result_Modbus_HoldingRegWritable(255, 9998) As Boolean
    Dim Result_Modbus_DiscreteInputAddr(255, 9998) As Integer
    Dim Result_Modbus_DiscreteInputValue(255, 9998) As Boolean
    Dim Result_Modbus_CoilAddr(255, 9998) As Integer
    Dim Result_Modbus_CoilValue(255, 9998) As Boolean
    Dim Result_Modbus_CoilWritable(255, 9998) As Boolean
    ''' <summary>
    ''' Holds the function code numbers a node answered, in discovery order. Only the first
    ''' Result_Modbus_SupportedFC_QTY entries of a row hold data.
    ''' </summary>
    Dim Result_Modbus_SupportedFC(255, 23) As Integer 'Max 255 nodes, max 24 FC
    ''' <summary>
    ''' Per-node counts of filled entries in the matching two-dimensional tables. The report loops
    ''' read exactly this many entries, and a zero count prints a "No Any ..." line instead.
    ''' </summary>
    Dim Result_Modbus_InputRegQTY(255) As Integer
    Dim Result_Modbus_HoldingRegQTY(255) As Integer
    Dim Result_Modbus_DiscreteInputQTY(255) As Integer
    Dim Result_Modbus_CoilQTY(255) As Integer
    Dim Result_Modbus_SupportedFC_QTY(255) As Integer
    ''' <summary>
    ''' Set when two consecutive holding register entries carry the marker pair tested in the timer.
    ''' The base index points at the first of those two entries inside the holding tables, not at a
    ''' register address.
    ''' </summary>
    Dim Result_Support_SunSpec(255) As Boolean
    Dim Result_SunSpec_BaseAddr_index(255) As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        IamOpen = False
        Me.DialogResult = DialogResult.OK 
        Me.Close()
    End Sub

    Private Sub SearchResult_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        IamOpen = False
        ' Closing by any route, including the window's close box, ends with IamOpen False and an
        ' OK result.
        Me.DialogResult = DialogResult.OK

    End Sub
    Private Sub SearchResult_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Search Results Initialization
        lastModbusQty = 0
        ' Resetting every cursor and SelectIDClick makes the first ticks re-list slave IDs from
        ' Form1.ModbusID(0). The per-node lists are skipped until a node is chosen.
        SelectIDClick = False
        lastInputRegsQTY = 0
        lastHoldingRegsQTY = 0
        lastDiscretInputQTY = 0
        lastCoilQTY = 0
        lastFC_QTY = 0
        StopSearch = False
        ' The bar runs from 0 to 255, and each stage scales its own counter into that range. A
        ' value of exactly 255 is what unlocks cmbWhichNode in the timer and in the selection
        ' handler.
        prgSearch.Maximum = 255
        ' With at most one new item per list per tick, a 100 ms interval lets each list grow by
        ' roughly ten entries a second.
        Timer1.Enabled = True
        Timer1.Interval = 100
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Maps a function code number to a label. Only codes 1-6, 15-17, 22 and 23 have text, so
        ' any other code up to 23 is listed with nothing after the dash.
        Dim FC_String(23) As String
        FC_String(1) = "Read Coil Status"
        FC_String(2) = "Read Input Status"
        FC_String(3) = "Read holding registers"
        FC_String(4) = "Read input registers"
        FC_String(5) = "Force single coil"
        FC_String(6) = "Preset single register"
        FC_String(15) = "Force multiple coils"
        FC_String(16) = "Preset multiple registers"
        FC_String(17) = "Report Slave ID"
        FC_String(22) = "Mask write register"
        FC_String(23) = "Read/Write registers"

        ' The bar first shows the overall bus-scan progress. When a node is selected, the stage
        ' block further down overwrites this value in the same tick.
        prgSearch.Value = Form1.SearchProgress
        ' Adds the slave ID at the cursor to both the list and the combo, then advances the
        ' cursor. The combo is disabled on every tick that adds an ID.
        If lastModbusQty < Form1.modbusQTY Then 'to Prevent redraw the screen frequently
            lstModbusIDSearchresult.Items.Add("modbus Slave ID: " & Convert.ToString(Form1.ModbusID(lastModbusQty)))
            cmbWhichNode.Items.Add("Slave ID: " & Convert.ToString(Form1.ModbusID(lastModbusQty)))
            lastModbusQty = lastModbusQty + 1
            cmbWhichNode.Enabled = False
        End If
        ' Re-enables the combo once Form1.SearchProgress reaches 255, the bar's maximum.
        If prgSearch.Value = 255 Then
            cmbWhichNode.Enabled = True
        End If

        lblBaudRate.Text = Convert.ToString(Form1.ModBusBaudRate)
        ' IIf evaluates both branches and returns an Object. A type of 0 shows RTU and any other
        ' value shows ASCII.
        lblModbusType.Text = IIf(Form1.ModBusType = 0, "Modbus RTU", "Modbus ASCII")

        ' Shows Form1's step counters during the bus scan. Once a node is selected, the stage
        ' block below replaces this text in the same tick.
        StatusLbl1.Text = Form1.CurrentStep & " of " & Form1.TotalSteps
        ' From here on, the tick fills only the selected node's row, one entry per list per tick.
        If SelectIDClick Then
            If lastInputRegsQTY < Form1.InputRegsQTY Then 'to Prevent redraw the screen frequently
                ' Input registers are shown as 30001 plus the zero-based offset, so offset 0 shows
                ' 30001 and offset 99 shows 30100. The raw offset and value are stored at the
                ' cursor position, and the node count is updated right after.
                lsInputRegAddr.Items.Add("Input Register Address: " & Convert.ToString(30001 + Form1.InputRegisters(lastInputRegsQTY)))
                Result_Modbus_InputRegAddr(SelectID_index, lastInputRegsQTY) = Form1.InputRegisters(lastInputRegsQTY)
                Result_Modbus_InputRegValue(SelectID_index, lastInputRegsQTY) = Form1.InputRegValue(lastInputRegsQTY)
                lastInputRegsQTY = lastInputRegsQTY + 1
                Result_Modbus_InputRegQTY(SelectID_index) = lastInputRegsQTY
            End If

            If lastHoldingRegsQTY < Form1.HoldingRegsQTY Then 'to Prevent redraw the screen frequently
                ' Offsets below 9999 use the 40001 base and larger ones use 400001: offset 5 shows
                ' 40006, while offset 12000 shows 412001. The saved report repeats the same split.
                If Form1.HoldingRegisters(lastHoldingRegsQTY) < 9999 Then
                    lsHoldingRegAdr.Items.Add("Holding Register Address: " & Convert.ToString(40001 + Form1.HoldingRegisters(lastHoldingRegsQTY)) & IIf(Form1.HoldingWritable(lastHoldingRegsQTY), " Writable", ""))
                Else
                    lsHoldingRegAdr.Items.Add("Holding Register Address: " & Convert.ToString(400001 + Form1.HoldingRegisters(lastHoldingRegsQTY)) & IIf(Form1.HoldingWritable(lastHoldingRegsQTY), " Writable", ""))
                End If
                ' The raw offset, value and writable flag are stored at the same cursor index, so
                ' the three holding tables stay aligned entry for entry.
                Result_Modbus_HoldingRegAddr(SelectID_index, lastHoldingRegsQTY) = Form1.HoldingRegisters(lastHoldingRegsQTY)
                Result_Modbus_HoldingRegValue(SelectID_index, lastHoldingRegsQTY) = Form1.HoldRegValue(lastHoldingRegsQTY)
                Result_Modbus_HoldingRegWritable(SelectID_index, lastHoldingRegsQTY) = Form1.HoldingWritable(lastHoldingRegsQTY)

                'Detect SunSpec, at least 3 w.s and the current ws  and previous ws + 'U' + 'ns', and at least two value found

                If (Not (lblSunSpec.Visible) AndAlso Form1.HoldingRegsQTY >= 2) AndAlso (lastHoldingRegsQTY >= 1) AndAlso (Form1.HoldingRegisters(lastHoldingRegsQTY) = Form1.HoldingRegisters(lastHoldingRegsQTY - 1) + 1) AndAlso (Form1.HoldRegValue(lastHoldingRegsQTY - 1) = 21365) AndAlso (Form1.HoldRegValue(lastHoldingRegsQTY) = 28243) Then
                    ' This runs only when the entry just copied sits one register above the
                    ' previous entry, the previous value is 21365 and the current value is 28243.
                    ' The guards on the counts keep index -1 from being read, and the hidden-label
                    ' test limits detection to the first match per selected node.
                    lblSunSpec.Visible = True
                    Result_Support_SunSpec(SelectID_index) = True
                    ' Stores the index of the first marker entry. For example, if the pair sits at
                    ' entries 4 and 5, the base index is 4 and the report starts walking at entry
                    ' 6.
                    Result_SunSpec_BaseAddr_index(SelectID_index) = lastHoldingRegsQTY - 1
                End If

                lastHoldingRegsQTY = lastHoldingRegsQTY + 1
                ' The node count is updated after every copy, so a report saved mid-search still
                ' matches what was listed.
                Result_Modbus_HoldingRegQTY(SelectID_index) = lastHoldingRegsQTY
            End If

            ' Discrete inputs are shown as 10001 plus the offset, so offset 7 shows 10008.
            If lastDiscretInputQTY < Form1.DiscreteInputsQTY Then 'to Prevent redraw the screen frequently
                lsDiscreteInputAddr.Items.Add("Discret Inputs Address: " & Convert.ToString(10001 + Form1.DiscreteInputs(lastDiscretInputQTY)))
                Result_Modbus_DiscreteInputAddr(SelectID_index, lastDiscretInputQTY) = Form1.DiscreteInputs(lastDiscretInputQTY)
                Result_Modbus_DiscreteInputValue(SelectID_index, lastDiscretInputQTY) = Form1.DiscreteInputRegValue(lastDiscretInputQTY)
                lastDiscretInputQTY = lastDiscretInputQTY + 1
                Result_Modbus_DiscreteInputQTY(SelectID_index) = lastDiscretInputQTY
            End If

            ' Coils are shown as 1 plus the offset, so offset 0 shows 1. Value and writable flag
            ' are stored alongside the address.
            If lastCoilQTY < Form1.CoilQTY Then 'to Prevent redraw the screen frequently
                lsCoilsAddr.Items.Add("Coils Address: " & Convert.ToString(1 + Form1.Coils(lastCoilQTY)) & IIf(Form1.CoilWritable(lastCoilQTY), " Writable", ""))
                Result_Modbus_CoilAddr(SelectID_index, lastCoilQTY) = Form1.Coils(lastCoilQTY)
                Result_Modbus_CoilValue(SelectID_index, lastCoilQTY) = Form1.CoilRegValue(lastCoilQTY)
                Result_Modbus_CoilWritable(SelectID_index, lastCoilQTY) = Form1.CoilWritable(lastCoilQTY)
                lastCoilQTY = lastCoilQTY + 1
                Result_Modbus_CoilQTY(SelectID_index) = lastCoilQTY
            End If
            If lastFC_QTY < Form1.FC_QTY Then 'Modbus FC  to Prevent redraw the screen frequently
                ' Lists the code and its label, so code 3 appears as "FC: 3-Read holding
                ' registers".
                lsSupportedFC.Items.Add("FC: " & Convert.ToString(Form1.SupportFC(lastFC_QTY)) & "-" & FC_String(Form1.SupportFC(lastFC_QTY)))
                Result_Modbus_SupportedFC(SelectID_index, lastFC_QTY) = Form1.SupportFC(lastFC_QTY)
                lastFC_QTY = lastFC_QTY + 1
                Result_Modbus_SupportedFC_QTY(SelectID_index) = lastFC_QTY
            End If
            ' Picks the first stage whose counter has not passed 9997 (or 23 for function codes),
            ' so the stages show in a fixed order: input, holding, discrete, coils, then function
            ' codes. When every counter is past its limit, the bar keeps the overall value set at
            ' the top of the tick.
            If Form1.SearchProgress4InputReg <= 9997 Then
                ' Scales a 0-9997 counter to 0-255. A counter of 4999 gives 127.49, stored as 127;
                ' a counter of 9997 gives 254.97, which rounds to 255.
                prgSearch.Value = Form1.SearchProgress4InputReg * 255 / 9998
                StatusLbl1.Text = "Search Input Registers Address Stage"
            ElseIf Form1.SearchProgress4HoldingReg <= 9997 Then
                prgSearch.Value = Form1.SearchProgress4HoldingReg * 255 / 9998
                StatusLbl1.Text = "Search Holding Registers Address Stage"
            ElseIf Form1.SearchProgress4DiscreteInput <= 9997 Then
                prgSearch.Value = Form1.SearchProgress4DiscreteInput * 255 / 9998
                StatusLbl1.Text = "Search Discrete Inputs Address Stage"
            ElseIf Form1.SearchProgress4Coil <= 9997 Then
                prgSearch.Value = Form1.SearchProgress4Coil * 255 / 9998
                StatusLbl1.Text = "Search Coils Address Stage"
            ElseIf Form1.SearchProgress4FC <= 23 Then
                ' The function code stage uses 23 as full scale, so a counter of 23 gives exactly
                ' 255.
                prgSearch.Value = Form1.SearchProgress4FC * 255 / 23
                StatusLbl1.Text = "Search Supprted Function Code (FC) Stage"
            End If

            ' During a node search, the combo is usable only while the bar sits at 255.
            If prgSearch.Value = 255 Then
                cmbWhichNode.Enabled = True
            Else
                cmbWhichNode.Enabled = False
            End If
        End If
    End Sub

    Private Sub cmbWhichNode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWhichNode.SelectedIndexChanged
        ' Selections are ignored unless the bar is at 255. Otherwise the handler records the node,
        ' empties the five lists, and clears this node's stored counts and marker. Choosing the
        ' same node again therefore replaces its earlier results instead of appending to them.
        If prgSearch.Value = 255 Then
            StopSearch = False
            SelectIDClick = True
            SelectID_index = cmbWhichNode.SelectedIndex
            lsInputRegAddr.Items.Clear()
            lsHoldingRegAdr.Items.Clear()
            lsDiscreteInputAddr.Items.Clear()
            lsCoilsAddr.Items.Clear()
            lsSupportedFC.Items.Clear()
            ' Form1's counts and the local cursors are zeroed together, so the tick's cursor tests
            ' stay false until Form1 reports entries for the new node.
            Form1.InputRegsQTY = 0
            Form1.HoldingRegsQTY = 0
            Form1.DiscreteInputsQTY = 0
            Form1.CoilQTY = 0
            Form1.FC_QTY = 0
            lblSunSpec.Visible = False
            lastInputRegsQTY = 0
            lastHoldingRegsQTY = 0
            lastDiscretInputQTY = 0
            lastCoilQTY = 0
            lastFC_QTY = 0
            Result_Modbus_InputRegQTY(SelectID_index) = 0
            Result_Modbus_HoldingRegQTY(SelectID_index) = 0
            Result_Modbus_DiscreteInputQTY(SelectID_index) = 0
            Result_Modbus_CoilQTY(SelectID_index) = 0
            Result_Modbus_SupportedFC_QTY(SelectID_index) = 0
            Result_Support_SunSpec(SelectID_index) = False
            Result_SunSpec_BaseAddr_index(SelectID_index) = 0
        End If


    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        ' Only raises the flag. Load and a node selection clear it again.
        StopSearch = True
    End Sub

    Private Sub btnSaveResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveResult.Click
        'write to file
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.Filter = "Text Files|*.txt"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim fileNamePath As String = SaveFileDialog1.FileName
            ' OpenFile returns a stream for the chosen path. The writer wraps that stream, and
            ' both are closed at the end before the file is opened.
            Dim fileOpen As System.IO.FileStream = SaveFileDialog1.OpenFile
            Dim strWriter As New System.IO.StreamWriter(fileOpen)
            strWriter.WriteLine("This report is generated by   Don't Edit")
            ' Now() is written in the current culture's default date and time format.
            strWriter.WriteLine(Now())

            strWriter.WriteLine()
            strWriter.WriteLine("Modbus Device search Results:")
            ' Baud rate and Modbus type come from the labels the timer last filled, not from Form1
            ' directly.
            strWriter.WriteLine("Baud Rate is " & lblBaudRate.Text & "bps.  Modbus Type is " & lblModbusType.Text)
            Dim ii As Integer
            ' ii indexes both Form1.ModbusID and the first dimension of the Result_ arrays, which
            ' relies on combo positions matching ModbusID order. Nodes never selected have zero
            ' counts and print only the "No Any ..." lines.
            For ii = 0 To Form1.modbusQTY - 1
                strWriter.WriteLine()
                strWriter.WriteLine("The following information is for modbus ID=" & Convert.ToString(Form1.ModbusID(ii)))
                strWriter.WriteLine("Input Registers: ")
                Dim j As Integer
                For j = 0 To Result_Modbus_InputRegQTY(ii) - 1
                    ' Values are printed as lowercase hex without padding, so 255 becomes 0xff and
                    ' 4096 becomes 0x1000.
                    strWriter.WriteLine("Addr: " & Convert.ToString(30001 + Result_Modbus_InputRegAddr(ii, j)) & " Value: 0x" & Convert.ToString(Result_Modbus_InputRegValue(ii, j), 16))
                Next
                ' An empty section prints a single placeholder line instead of addresses.
                If Result_Modbus_InputRegQTY(ii) = 0 Then strWriter.WriteLine("No Any Input Register")

                strWriter.WriteLine("Holding Registers: ")

                For j = 0 To Result_Modbus_HoldingRegQTY(ii) - 1
                    ' Uses the same 40001/400001 split as the on-screen list.
                    If Result_Modbus_HoldingRegAddr(ii, j) < 9999 Then
                        strWriter.WriteLine("Addr: " & Convert.ToString(40001 + Result_Modbus_HoldingRegAddr(ii, j)) & IIf(Result_Modbus_HoldingRegWritable(ii, j), " Writable", "") & " Value: 0x" & Convert.ToString(Result_Modbus_HoldingRegValue(ii, j), 16))
                    Else
                        strWriter.WriteLine("Addr: " & Convert.ToString(400001 + Result_Modbus_HoldingRegAddr(ii, j)) & IIf(Result_Modbus_HoldingRegWritable(ii, j), " Writable", "") & " Value: 0x" & Convert.ToString(Result_Modbus_HoldingRegValue(ii, j), 16))
                    End If
                Next
                If Result_Modbus_HoldingRegQTY(ii) = 0 Then strWriter.WriteLine("No Any Holding Register")
                strWriter.WriteLine("Discrete Inputs: ")
                ' Boolean values are written as the words True or False.
                For j = 0 To Result_Modbus_DiscreteInputQTY(ii) - 1
                    strWriter.WriteLine("Addr: " & Convert.ToString(10001 + Result_Modbus_DiscreteInputAddr(ii, j)) & " Value: " & IIf(Result_Modbus_DiscreteInputValue(ii, j), "True", "False"))
                Next
                If Result_Modbus_DiscreteInputQTY(ii) = 0 Then strWriter.WriteLine("No Any Discrete Input")
                strWriter.WriteLine("Coils: ")
                For j = 0 To Result_Modbus_CoilQTY(ii) - 1
                    strWriter.WriteLine("Addr: " & Convert.ToString(1 + Result_Modbus_CoilAddr(ii, j)) & IIf(Result_Modbus_CoilWritable(ii, j), " Writable", "") & " Value: " & IIf(Result_Modbus_CoilValue(ii, j), "True", "False"))
                Next
                If Result_Modbus_CoilQTY(ii) = 0 Then strWriter.WriteLine("No Any Coil Output")
                If Result_Support_SunSpec(ii) = True Then
                    strWriter.WriteLine()
                    strWriter.WriteLine("This Device supports SunSpec Protocol ")
                    strWriter.WriteLine("SunSpec information shown below: ")
                    Dim dataLenth As Integer
                    ' Prints the register of the first marker entry in 40001 numbering, so offset
                    ' 0 prints 40001.
                    strWriter.WriteLine("Base Address: " & 40001 + Result_Modbus_HoldingRegAddr(ii, Result_SunSpec_BaseAddr_index(ii)))
                    ' Skips the two marker entries. From here, each block is read as a model ID at
                    ' j, a length at j + 1 and data from j + 2, using entry positions in the table
                    ' rather than register addresses.
                    j = Result_SunSpec_BaseAddr_index(ii) + 2
                    ' Stops before the last stored entry so that j + 1 stays within the node's
                    ' filled entries. The walk also ends earlier when an ID of 65535 appears.
                    Do While j < Result_Modbus_HoldingRegQTY(ii) - 1
                        ' Each known ID writes its label, and most labels also carry the number.
                        ' IDs 10 to 19 share one label, and any other ID prints as "Unknown
                        ' Mode(n)".
                        Select Case Result_Modbus_HoldingRegValue(ii, j)
                            Case 1 : strWriter.Write("Common Mode, ")
                            Case 2 : strWriter.Write("Basic Aggregator Mode(2), ")
                            Case 10 To 19 : strWriter.Write("Network Configuration Mode(" & Result_Modbus_HoldingRegValue(ii, j) & "), ")
                            Case 101 : strWriter.Write("Inverter (Single Phase) Mode(101), ")
                            Case 102 : strWriter.Write("Inverter (Split-Phase) Mode(102), ")
                            Case 103 : strWriter.Write("Inverter (Three Phase) Mode(103), ")
                            Case 111 : strWriter.Write("Inverter (Single Phase) FLOAT Mode(111), ")
                            Case 112 : strWriter.Write("Inverter (Split Phase) FLOAT Mode(112), ")
                            Case 113 : strWriter.Write("Inverter (Three Phase) FLOAT Mode(113), ")
                            Case 120 : strWriter.Write("Nameplate Mode(120), ")
                            Case 121 : strWriter.Write("Basic Settings Mode(121), ")
                            Case 122 : strWriter.Write("Measurements Status Mode(122), ")
                            Case 123 : strWriter.Write("Immediate Controls Mode(123), ")
                            Case 124 : strWriter.Write("Storage Mode(124), ")
                            Case 125 : strWriter.Write("Pricing Mode(125), ")
                            Case 126 : strWriter.Write("Static Volt-VAR Mode(126), ")
                            Case 127 : strWriter.Write("Freq-Watt Param Mode(127), ")
                            Case 128 : strWriter.Write("Dynamic Reactive Current Mode(128), ")
                            Case 129 : strWriter.Write("LVRTD Mode(129), ")
                            Case 130 : strWriter.Write("HVRTD Mode(130), ")
                            Case 131 : strWriter.Write("Watt-PF Mode(131), ")
                            Case 132 : strWriter.Write("Volt-Watt Mode(132), ")
                            Case 133 : strWriter.Write("Basic Scheduling Mode(133), ")
                            Case 134 : strWriter.Write("Freq-Watt Crv Mode(134), ")
                            Case 135 : strWriter.Write("Low Freq Ride-through Mode(135), ")
                            Case 136 : strWriter.Write("High Freq Ride-through Mode(136), ")
                            Case 137 : strWriter.Write("LVRTC Mode(137), ")
                            Case 138 : strWriter.Write("HVRTC Mode(138), ")
                            Case 139 : strWriter.Write("LVRT extended curve Mode(139), ")
                            Case 140 : strWriter.Write("HVRT extended curve Mode(140), ")
                            Case 141 : strWriter.Write("Low Freq Ride-through Connected Mode(141), ")
                            Case 142 : strWriter.Write("High Freq Ride-through Connected Mode(142), ")
                            Case 143 : strWriter.Write("LFRTX Mode(143), ")
                            Case 144 : strWriter.Write("HFRTX Mode(144), ")
                            Case 145 : strWriter.Write("Extended Settings Mode(145), ")
                            Case 160 : strWriter.Write("Multiple MPPT Inverter Extension Mode(160), ")
                            Case 201 : strWriter.Write("Meter Single phase (AN or AB) Mode(201), ")
                            Case 202 : strWriter.Write("Split single phase (ABN) Meter Mode(202), ")
                            Case 203 : strWriter.Write("wye-connect three phase (abcn) meter Mode(203), ")
                            Case 204 : strWriter.Write("delta-connect three phase (abc) meter Mode(204), ")
                            Case 211 : strWriter.Write("single phase (AN or AB) meter Mode(211), ")
                            Case 212 : strWriter.Write("split single phase (ABN) meter Mode(212), ")
                            Case 213 : strWriter.Write("wye-connect three phase (abcn) meter Mode(213), ")
                            Case 214 : strWriter.Write("delta-connect three phase (abc) meter Mode(214), ")
                            Case 220 : strWriter.Write("Secure AC Meter Selected Readings Mode(220), ")
                            Case 302 : strWriter.Write("Irradiance Mode(302), ")
                            Case 303 : strWriter.Write("Back of Module Temperature Mode(303), ")
                            Case 304 : strWriter.Write("Inclinometer Mode(304), ")
                            Case 305 : strWriter.Write("GPS Mode(305), ")
                            Case 306 : strWriter.Write("Reference Point Mode(306), ")
                            Case 307 : strWriter.Write("Base Met Model Mode(307), ")
                            Case 308 : strWriter.Write("Mini Met Model Mode(308), ")
                            Case 802 : strWriter.Write("Battery Base Mode(802), ")
                            Case 803 : strWriter.Write("Lithum-ion Battery Bank Mode(803), ")
                            Case 804 : strWriter.Write("Lithum-ion Battery String Mode(804), ")
                            Case 805 : strWriter.Write("Lithum-ion Battery Module Mode(805), ")
                            Case 806 : strWriter.Write("Flow Battery Mode(806), ")
                            Case 807 : strWriter.Write("Flow Battery String Mode(807), ")
                            Case 808 : strWriter.Write("Flow Battery Module Mode(808), ")
                            Case 809 : strWriter.Write("Flow Battery Stack Mode(809), ")
                            Case 501 : strWriter.Write("Solar Module Mode(501), ")
                            Case 502 : strWriter.Write("Solar Module Mode(502), ")
                            Case 601 : strWriter.Write("TRacker Controller DRAFT 2 Mode(601), ")
                            Case 401 : strWriter.Write("String Combiner (Current) Mode(401), ")
                            Case 402 : strWriter.Write("String Combiner (Advanced) Mode(402), ")
                            Case 403 : strWriter.Write("String Combiner (Current) Mode(403), ")
                            Case 404 : strWriter.Write("String Combiner (Advanced) Mode(404), ")
                            Case 63001 : strWriter.Write("SunSpec Test Model 1 Mode(63001), ")
                            Case 63002 : strWriter.Write("SunSpec Test Model 2 Mode(63002), ")
                            Case 64001 : strWriter.Write("Veris Status and Configuration Mode(64001), ")
                            Case 64020 : strWriter.Write("Mersen GreenString Mode(64020), ")
                            Case 64101 : strWriter.Write("Eltek Inverter Extension Mode(64101), ")
                            Case 64110 : strWriter.Write("OutBack AXS Device Mode(64110), ")
                            Case 64111 : strWriter.Write("Basic Charge Controller Mode(64111), ")
                            Case 64112 : strWriter.Write("OutBack FM Charge Controller Mode(64112), ")
                            ' The value 65535 ends the walk before a length is read, so nothing is
                            ' written for it.
                            Case 65535 : Exit Do
                            Case Else : strWriter.Write("Unknown Mode" & "(" & Result_Modbus_HoldingRegValue(ii, j) & "), ")
                        End Select
                        ' The length counts the words after the header pair. For example, an ID at
                        ' entry 2 with length 66 puts its data at entry 4 and the next ID at entry
                        ' 70.
                        dataLenth = Result_Modbus_HoldingRegValue(ii, j + 1)
                        strWriter.Write("Mode Data Length: " & dataLenth & " words, ")
                        ' Prints the raw zero-based offset of the data start, unlike the Base
                        ' Address line, which adds 40001.
                        strWriter.WriteLine("Data Start Address: " & Result_Modbus_HoldingRegAddr(ii, j + 2))
                        j = j + 2 + dataLenth
                    Loop
                End If
            Next
            ' Closing the writer flushes its buffered text. The stream is then closed, and the
            ' saved file is opened in Notepad.
            strWriter.Close()
            fileOpen.Close()
            System.Diagnostics.Process.Start("notepad.exe", fileNamePath)
        End If
    End Sub

End Class
