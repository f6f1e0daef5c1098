''' <summary>
''' The program's jobs, run through Form1 as a user runs them, against the stand-in slaves that
''' stubs/start serves (IDs 7 and 126, see stubs/slaves.py). Each dialog is answered from a timer
''' on the test's own thread, so none is left waiting for a click.
''' </summary>
Public Class ScanTests

    ''' <summary>
    ''' StandIn runs the start script through bash with the given mode ("rtu" or "ascii"). It starts
    ''' in the test binaries' folder, so the relative path climbs four levels. It reads the script's
    ''' standard output until the stream closes and returns it trimmed; each test passes that text
    ''' to Search as the port name.
    ''' </summary>
    Private Shared Function StandIn(ByVal mode As String) As String
        Dim start As New ProcessStartInfo("bash", "../../../../stubs/start " & mode) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        Using script As Process = Process.Start(start)
            Return script.StandardOutput.ReadToEnd().Trim()
        End Using
    End Function

    ''' <summary>
    ''' The dialog is looked up afresh on each call, so it is found only while btnSearch_Click's
    ''' ShowDialog has it open.
    ''' </summary>
    Private Shared Function Dialog() As SearchResult
        Return Application.OpenForms.OfType(Of SearchResult)().FirstOrDefault()
    End Function

    ''' <summary>
    ''' Returns each item's display text, so the tests compare exactly the strings the dialog lists.
    ''' </summary>
    Private Shared Function Items(ByVal list As ListBox) As String()
        Return list.Items.Cast(Of Object)().Select(Function(item) item.ToString()).ToArray()
    End Function

    ''' <summary>The ID stage has ended: the node box is unlocked and shows every ID found.</summary>
    Private Shared Function IdsShown() As Boolean
        Dim d As SearchResult = Dialog()
        ' Checking the item count waits until the dialog has copied every found ID, not only until
        ' the scan thread set SearchProgress to 255.
        Return d IsNot Nothing AndAlso Form1.SearchProgress = 255 AndAlso d.cmbWhichNode.Enabled AndAlso d.cmbWhichNode.Items.Count = Form1.modbusQTY
    End Function

    ''' <summary>
    ''' The mapping has found a function code, reached its last and the dialog shows all it found.
    ''' </summary>
    Private Shared Function MapShown() As Boolean
        Dim d As SearchResult = Dialog()
        ' FC_QTY > 0 keeps the zeroed counts and empty lists of a node just chosen from matching
        ' trivially. Each list count must also equal its Form1 count, so the dialog has caught up
        ' with the scan thread.
        Return Form1.FC_QTY > 0 AndAlso Form1.SearchProgress4FC = 23 AndAlso d.cmbWhichNode.Enabled AndAlso
            d.lsInputRegAddr.Items.Count = Form1.InputRegsQTY AndAlso d.lsHoldingRegAdr.Items.Count = Form1.HoldingRegsQTY AndAlso
            d.lsDiscreteInputAddr.Items.Count = Form1.DiscreteInputsQTY AndAlso d.lsCoilsAddr.Items.Count = Form1.CoilQTY AndAlso
            d.lsSupportedFC.Items.Count = Form1.FC_QTY
    End Function

    ''' <summary>
    ''' The settings go through the main window's own controls before Search is clicked.
    ''' ClickAndAnswer returns only when btnSearch_Click does: after the dialog closes, the scan
    ''' thread is joined and the port is closed. So the asserts after it see final values.
    ''' </summary>
    Private Shared Sub Search(ByVal path As String, ByVal baudRate As String, ByVal modbusType As Integer, ByVal answer As Func(Of Boolean))
        Form1.Show()
        Form1.cmbPort.Text = path
        Form1.cmbBaudRate.Text = baudRate
        Form1.cmbModbusType.SelectedIndex = modbusType
        ClickAndAnswer(Form1.btnSearch, answer)
    End Sub

    <Fact>
    Public Sub SearchFindsExactlyTheStandInIDs()
        Dim ids As String() = Nothing
        Dim nodes As String() = Nothing
        Dim labels As String = Nothing
        ' Clicking OK once the ID stage is shown closes the dialog, which clears IamOpen and lets
        ' Scan's loop end.
        Search(StandIn("rtu"), "9600", 0,
            Function()
                If Not IdsShown() Then Return False
                ids = Items(Dialog().lstModbusIDSearchresult)
                nodes = Dialog().cmbWhichNode.Items.Cast(Of String)().ToArray()
                labels = Dialog().lblBaudRate.Text & " " & Dialog().lblModbusType.Text
                Dialog().OK_Button.PerformClick()
                Return True
            End Function)
        ' IDs appear in ascending order because Scan probes 1 to 255 in turn and appends each one
        ' that answers.
        Assert.Equal({"modbus Slave ID: 7", "modbus Slave ID: 126"}, ids)
        Assert.Equal({"Slave ID: 7", "Slave ID: 126"}, nodes)
        Assert.Equal("9600 Modbus RTU", labels)
    End Sub

    <Fact>
    Public Sub AsciiSearchFindsTheStandInIDs()
        Dim labels As String = Nothing
        Search(StandIn("ascii"), "19200", 1,
            Function()
                If Not IdsShown() Then Return False
                labels = Dialog().lblBaudRate.Text & " " & Dialog().lblModbusType.Text
                Dialog().OK_Button.PerformClick()
                Return True
            End Function)
        ' Only the first modbusQTY entries of ModbusID are filled, so the rest are cut off before
        ' comparing.
        Assert.Equal({7, 126}, Form1.ModbusID.Take(Form1.modbusQTY))
        Assert.Equal("19200 Modbus ASCII", labels)
    End Sub

    <Fact>
    Public Sub APortThatCannotBeOpenedIsToldAndNoDialogOpens()
        Dim told As Form = Nothing
        Dim dialogOpened As Boolean = False
        ' The port cannot be opened, so btnSearch_Click shows its message box and exits before
        ' creating SearchResult. The answer closes the box, and the dialog must never have
        ' appeared.
        Search("/dev/no-such-port", "9600", 0,
            Function()
                ' OrElse keeps dialogOpened True once any tick has seen the dialog.
                dialogOpened = dialogOpened OrElse Dialog() IsNot Nothing
                told = MessageBoxShown()
                If told IsNot Nothing Then told.Close()
                Return told IsNot Nothing
            End Function)
        Assert.NotNull(told)
        Assert.False(dialogOpened)
    End Sub

    <Fact>
    Public Sub MappingANodeFindsExactlyItsMap()
        Dim shown As New List(Of String())
        Dim sunSpec As New List(Of Boolean)
        Dim stage As Integer = 0
        Search(StandIn("rtu"), "9600", 0,
            Function()
                Dim d As SearchResult = Dialog()
                If stage = 0 AndAlso IdsShown() Then
                    stage = 1
                    ' Choosing index 0, the first ID found (7), is what Scan's polling loop waits
                    ' for before it calls MapNode.
                    d.cmbWhichNode.SelectedIndex = 0
                ElseIf stage = 1 AndAlso MapShown() Then
                    shown.AddRange({Items(d.lsInputRegAddr), Items(d.lsHoldingRegAdr), Items(d.lsDiscreteInputAddr), Items(d.lsCoilsAddr)})
                    shown.Add(Form1.SupportFC.Take(Form1.FC_QTY).Select(Function(fc) fc.ToString()).ToArray())
                    ' Indexes 0 to 2 are the first items in found order, so these values line up
                    ' with the address lists above.
                    shown.Add(Form1.InputRegValue.Take(3).Concat(Form1.HoldRegValue.Take(3)).Select(Function(v) v.ToString()).ToArray())
                    shown.Add(Form1.DiscreteInputRegValue.Take(2).Concat(Form1.CoilRegValue.Take(3)).Select(Function(v) v.ToString()).ToArray())
                    sunSpec.Add(d.lblSunSpec.Visible)
                    stage = 2
                    ' Scan maps again only because index 1 differs from the index it last mapped.
                    d.cmbWhichNode.SelectedIndex = 1
                ElseIf stage = 2 AndAlso MapShown() Then
                    sunSpec.Add(d.lblSunSpec.Visible)
                    d.OK_Button.PerformClick()
                    Return True
                End If
                Return False
            End Function)
        ' Seven arrays in all: four address lists, the function codes, then the register values
        ' and the bit values.
        Assert.Equal(7, shown.Count)
        Assert.Equal({"Input Register Address: 30001", "Input Register Address: 30002", "Input Register Address: 30101"}, shown(0))
        Assert.Equal({"Holding Register Address: 40001 Writable", "Holding Register Address: 40002", "Holding Register Address: 40051 Writable"}, shown(1))
        Assert.Equal({"Discret Inputs Address: 10001", "Discret Inputs Address: 10004"}, shown(2))
        Assert.Equal({"Coils Address: 1 Writable", "Coils Address: 2", "Coils Address: 21 Writable"}, shown(3))
        ' The codes absent here (0, 9, 10, 13, 14, 18, 19) are the ones the node answered with
        ' exception 01 or did not answer in time.
        Assert.Equal("1 2 3 4 5 6 7 8 11 12 15 16 17 20 21 22 23", String.Join(" ", shown(4)))
        Assert.Equal("200 400 65535 16 32 1234", String.Join(" ", shown(5)))
        Assert.Equal("True False True False True", String.Join(" ", shown(6)))
        Assert.Equal({False, True}, sunSpec)
    End Sub

    <Fact>
    Public Sub StopEndsAMappingAndUnlocksTheNodeBox()
        Dim stage As Integer = 0
        Dim after As String = Nothing
        Search(StandIn("rtu"), "9600", 0,
            Function()
                Dim d As SearchResult = Dialog()
                If stage = 0 AndAlso IdsShown() Then
                    stage = 1
                    d.cmbWhichNode.SelectedIndex = 0
                ElseIf stage = 1 AndAlso Form1.SearchProgress4InputReg > 0 AndAlso Form1.SearchProgress4InputReg < 9000 Then
                    stage = 2
                    d.btnStop.PerformClick()
                ElseIf stage = 2 AndAlso d.cmbWhichNode.Enabled Then
                    after = d.prgSearch.Value & " " & Form1.HoldingRegsQTY & " " & Form1.CoilQTY & " " & Form1.FC_QTY
                    d.OK_Button.PerformClick()
                    Return True
                End If
                Return False
            End Function)
        ' None of the holding-register, coil or function-code stages recorded anything, because
        ' each one exits before sending a request.
        Assert.Equal("255 0 0 0", after)
    End Sub

    <Fact>
    Public Sub SaveResultWritesTheReport()
        Dim report As String = IO.Path.Combine(IO.Path.GetTempPath(), "modbus-search-report.txt")
        ' Deleting first makes ReadAllText see only what this run saved; File.Delete does not
        ' throw when the file is absent.
        IO.File.Delete(report)
        Dim stage As Integer = 0
        Search(StandIn("rtu"), "9600", 0,
            Function()
                Dim d As SearchResult = Dialog()
                Dim saveAs As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = "Save As")
                If stage = 0 AndAlso IdsShown() Then
                    stage = 1
                    d.cmbWhichNode.SelectedIndex = 1
                ElseIf stage = 1 AndAlso MapShown() Then
                    stage = 2
                    ' PerformClick waits in the save dialog's modal loop, so stage stays 2 while
                    ' it is open. The second timer fills in the name and clicks Save there, and
                    ' stage 3 is set only once the save returns.
                    d.btnSaveResult.PerformClick()
                    stage = 3
                ElseIf stage = 2 AndAlso saveAs IsNot Nothing AndAlso saveAs.Visible Then
                    ' The file name goes into the first editable ComboBox on the Save As form.
                    saveAs.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = report
                    saveAs.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                ElseIf stage = 3 Then
                    d.OK_Button.PerformClick()
                    Return True
                End If
                Return False
            End Function)
        Dim text As String = IO.File.ReadAllText(report)
        ' Only index 1 (ID 126) was mapped in this run, yet the report also has a section for ID
        ' 7, with LF line ends.
        Assert.Contains("The following information is for modbus ID=7" & vbLf & "Input Registers: " & vbLf & "No Any Input Register", text)
        Assert.Contains("The following information is for modbus ID=126", text)
        Assert.Contains("Addr: 40003 Writable Value: 0x1", text)
        Assert.Contains("Base Address: 40001", text)
        Assert.Contains("Common Mode, Mode Data Length: 4 words, Data Start Address: 4", text)
        Assert.Contains("Inverter (Three Phase) Mode(103), Mode Data Length: 2 words, Data Start Address: 10", text)
    End Sub

End Class
