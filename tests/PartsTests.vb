Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports NAPEX.CabineTrack.TagStructure
Imports NorthernApex.Logger
Imports NorthernApex.RFID.EPCglobal.TDS
Imports NorthernApex.Windows.Forms

''' <summary>
''' The rules the jobs rest on: the printer control, the label format and the maker's libraries.
''' </summary>
<TestFixture, NonParallelizable>
Public Class PartsTests

    <Test>
    Public Sub PrinterControlReconnectsAfterThePrinterCloses()
        ' The test relies on the control dialling this loopback port, so the listener must be
        ' listening before Start. NonParallelizable on the fixture keeps other tests in this class
        ' from running alongside this one while it holds the port.
        Dim listener As New TcpListener(IPAddress.Loopback, 9100)
        listener.Start()
        Dim control As New PrinterControl(New SatoConfig("127.0.0.1", False))
        control.Start()
        Try
            ' Accepting the first connection and closing it at once plays a printer that drops the
            ' link. The control must first report itself disconnected, and then dial again so that
            ' the second Accept returns.
            listener.AcceptTcpClient().Close()
            FrmMainTests.WaitFor(Function() Not control.IsConnected)
            Using peer As TcpClient = listener.AcceptTcpClient()
                FrmMainTests.WaitFor(Function() control.IsConnected)
            End Using
        Finally
            listener.Stop()
            ' Shutdown sits in Finally after the listener stops, so the control's worker is still
            ' told to stop when a wait above fails.
            Assert.IsTrue(control.ShutdownWithWait(2000))
        End Try
    End Sub

    <Test>
    Public Sub UnconnectedPrinterControlFailsLabelsAndShutsDown()
        Dim states As New List(Of PrinterControl.CtrlState)
        Dim printed As New List(Of Boolean)
        ' Nothing listens here, so every connection attempt fails and the control can only reach
        ' the faulted path.
        Dim control As New PrinterControl(New SatoConfig("127.0.0.1", False))
        AddHandler control.StateChange, Sub(obj, state) states.Add(state)
        AddHandler control.LabelPrinted, Sub(obj, succeed, info) printed.Add(succeed)
        control.Start()
        ' A label sent with no connection must still raise LabelPrinted, with succeed set to
        ' False, so the wait below can end.
        control.SendLabelFormat("label")
        FrmMainTests.WaitFor(Function() printed.Count > 0)

        Assert.IsTrue(control.ShutdownWithWait(2000))
        Assert.AreEqual({False}, printed)
        ' The order is exact: the connect failure faults, the label moves it to PrintingLabel, the
        ' failed send faults it again, and shutdown stops it. Any extra state change fails the
        ' test.
        Assert.AreEqual({PrinterControl.CtrlState.Initializing, PrinterControl.CtrlState.Faulted, PrinterControl.CtrlState.PrintingLabel,
                         PrinterControl.CtrlState.Faulted, PrinterControl.CtrlState.Stopped}, states)
        Assert.IsFalse(control.IsRunning)
    End Sub

    <Test>
    Public Sub LabelFormatHasThreeTextLinesAndTheEpcWrite()
        Dim esc As String = Chr(27)
        Dim label As String = PrinterLabel.BuildLabelFormat(1234, 5, "3A0A")
        Assert.That(label.StartsWith(esc & "A") And label.EndsWith(esc & "Q1" & esc & "Z"), label)
        ' Splitting on ESC strips the escape from each command, so the printed text lines are the
        ' pieces that begin with XM.
        Dim texts As String() = label.Split(Chr(27)).Where(Function(c) c.StartsWith("XM")).ToArray()
        Assert.AreEqual({"XMUnit ID: 1234", "XMTAG Type: 5", "XMEPC: 3A0A"}, texts)
        StringAssert.Contains(esc & "IP0e:h,epc:3A0A;", label)
    End Sub

    <Test>
    Public Sub Zenvilix128LaysOutHeaderIdTypeAndUnitIdAndRefusesWhatDoesNotFit()
        ' Tracing the hex gives 8 header bits 0x3A, then 7 bits of id type and 30 bits of unit id.
        ' Here 0000101 is 5, and the next 30 bits, 10011010010 in binary, are 1234. The rest is
        ' zero.
        Assert.AreEqual("3A0A0000269000000000000000000000", New Zenvilix128(5, 1234).GetHexString)
        ' The largest values, 127 and 2^30−1, set all 37 bits, which ends on F8. The full form
        ' groups the hex four digits at a time.
        Assert.AreEqual("3AFF FFFF FFF8 0000 0000 0000 0000 0000", New Zenvilix128(127, 1073741823).GetHexStringFull)
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New Zenvilix128(128, 1))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New Zenvilix128(-1, 1))
        ' 128 and 2^30 each need one bit more than their field holds, so they are refused, as is a
        ' negative id type.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New Zenvilix128(1, 1073741824))
    End Sub

    <Test>
    Public Sub RegisteredFactoryTurnsTheHexBackIntoTheTag()
        ' TagFactory can turn the spaced full hex back into a Zenvilix128 only after this
        ' registration. A header it does not know raises NotSupportedException.
        Zenvilix128Factory.Register()
        Dim tag As Zenvilix128 = CType(TagFactory.Create(New Zenvilix128(99, 765432).GetHexStringFull), Zenvilix128)
        Assert.AreEqual({99, 765432}, {tag.IdType, tag.UnitId})
        Assert.Throws(Of NotSupportedException)(Sub() TagFactory.Create("FF00"))
    End Sub

    <Test>
    Public Sub ValidatorChecksNumbersBoundsAndDecimals()
        Dim integerBox As New TextBox, doubleBox As New TextBox
        Dim validator As New FormValidator
        validator.AddInteger(integerBox, 0, 1, 127, False, False)
        ' The values below show inclusive bounds of 1 to 127 for the integer box. The double box
        ' allows at most two decimals, so 2.125 is refused. An empty box fails both.
        validator.AddDouble(doubleBox, 0, 1, 1073741823, 2, False, False)
        Dim valid As Func(Of TextBox, String, Boolean) = Function(box, text)
                                                              box.Text = text
                                                              Return validator.IsControlValid(box)
                                                          End Function
        Assert.IsTrue({"1", "127"}.All(Function(t) valid(integerBox, t)))
        Assert.IsFalse({"0", "128", "", "abc", "2.5"}.Any(Function(t) valid(integerBox, t)))
        Assert.IsTrue({"1073741823", "2.25"}.All(Function(t) valid(doubleBox, t)))
        Assert.IsFalse({"1073741824", "2.125", "", "1e"}.Any(Function(t) valid(doubleBox, t)))
    End Sub

    <Test>
    Public Sub Sha256IsLowerCaseHex()
        ' The expected value is the standard SHA-256 test digest of "abc", written as lowercase
        ' hex with no separators.
        Assert.AreEqual("ba7816bf8f01cfea414140de5dae2223b00361a396177a9cb410ff61f20015ad", NorthernApex.Utility.Security.EncryptStringSHA256("abc"))
    End Sub

    <Test>
    Public Sub FileLoggerKeepsOnlyLinesAtOrAboveItsLevel()
        Dim logger As New FileLogger(LogLevel.Error)
        ' The GUID keeps lines left in the shared log file by earlier runs out of the count.
        Dim id As String = Guid.NewGuid().ToString()
        logger.Log(LogLevel.Debug, "below " & id)
        logger.Log(LogLevel.Fatal, "above " & id)
        ' The file is read as soon as Log returns, so the test expects each write to be in the
        ' file by then.
        Dim lines As String() = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CabineTrackZenvilixPrinter.log")).Where(Function(l) l.Contains(id)).ToArray()
        Assert.AreEqual(1, lines.Length)
        ' Each kept line ends with the level in brackets, followed by the message.
        StringAssert.EndsWith("[Fatal] above " & id, lines(0))
    End Sub

End Class
