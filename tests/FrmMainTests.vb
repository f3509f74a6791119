Imports System.Drawing
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports NAPEX.CabineTrack.TagStructure

''' <summary>
''' The jobs, run through FrmMain as the program joins it. The printer is a TcpListener of the
''' test's own on 127.0.0.1:9100.
''' </summary>
<TestFixture, NonParallelizable>
Public Class FrmMainTests

    ''' <summary>Pumps the UI until the condition holds, or fails after the time-out.</summary>
    Friend Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 10000)
        ' The condition is tested first, so one that already holds returns without pumping;
        ' DoEvents lets queued UI messages run on this thread while it waits.
        Dim timeout As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        Do Until condition()
            If DateTime.Now > timeout Then Assert.Fail("Timed out waiting")
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Hands each open form but FrmMain to the handler, from a timer on the UI thread, so modal dialogs get answered.</summary>
    Private Shared Function AnswerDialogs(ByVal handler As Action(Of Form)) As Timer
        Dim tmr As New Timer With {.Interval = 200}
        ' Tick is a WinForms timer event, so it also fires inside the message loop of a modal
        ' ShowDialog; ToList takes a snapshot because closing a form removes it from OpenForms.
        AddHandler tmr.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) Not TypeOf f Is FrmMain).ToList().ForEach(handler)
        tmr.Start()
        Return tmr
    End Function

    ''' <summary>
    ''' Loopback port 9100, the port SatoConfig gives the printer.
    ''' </summary>
    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 9100)

    ''' <summary>Closing, unlike Dispose, shuts each form's printer service down, as Exit does.</summary>
    <TearDown>
    Public Sub CloseFormsAndPrinter()
        ' Snapshot first, as each Close removes the form from OpenForms.
        Application.OpenForms.Cast(Of Form)().ToList().ForEach(Sub(f) f.Close())
        listener.Stop()
    End Sub

    Private Function ConnectedForm(ByRef peer As TcpClient) As FrmMain
        ' The listener must be listening before the form starts its printer worker;
        ' AcceptTcpClient then blocks until that worker connects.
        listener.Start()
        Dim frm As New FrmMain
        frm.Show()
        peer = listener.AcceptTcpClient()
        WaitFor(Function() frm.lblPrinterStatus.Text = "Printer Status: Connected")
        Return frm
    End Function

    <Test>
    Public Sub StartOpensAtSavedBoundsAndExitSavesThem()
        App.Configuration.Bounds = New Rectangle(40, 50, 820, 480)
        App.Configuration.WindowState = FormWindowState.Normal
        App.Configuration.Write()
        Dim opened As Rectangle
        Dim tmr As New Timer With {.Interval = 500}
        ' The handler stops its timer so it runs once, after Application.Run has started; the Exit
        ' menu ends Application.Run, which lets App.Main return to the test.
        AddHandler tmr.Tick, Sub()
                                 tmr.Stop()
                                 Dim frm As FrmMain = Application.OpenForms.OfType(Of FrmMain)().Single()
                                 opened = frm.Bounds
                                 frm.Bounds = New Rectangle(60, 70, 830, 490)
                                 frm.mnuExit.PerformClick()
                             End Sub
        tmr.Start()

        App.Main()

        Assert.AreEqual(New Rectangle(40, 50, 820, 480), opened)
        ' Read loads the file again, so these asserts check what the exit wrote, not the in-memory
        ' App.Configuration.
        Dim saved As AppSettings = AppSettings.Read()
        Assert.AreEqual(New Rectangle(60, 70, 830, 490), saved.Bounds)
        Assert.Less((DateTime.Now - saved.Previous_Time_Interval).TotalMinutes, 1)
    End Sub

    <Test>
    Public Sub PrinterStatusFollowsTheConnection()
        Dim peer As TcpClient = Nothing
        Dim frm As FrmMain = ConnectedForm(peer)
        Assert.AreEqual(Color.LimeGreen, frm.lblPrinterStatus.BackColor)
        ' With the peer closed and the listener stopped, the worker sees the closed socket and
        ' every reconnect fails, so the status stays Disconnected.
        peer.Close()
        listener.Stop()
        WaitFor(Function() frm.lblPrinterStatus.Text = "Printer Status: Disconnected")
        Assert.AreEqual(Color.Red, frm.lblPrinterStatus.BackColor)
    End Sub

    <Test>
    Public Sub ComposeShowsTheEpcOnlyForEntriesThatFit()
        Dim frm As New FrmMain
        frm.Show()
        frm.txtTagType.Text = "5"
        frm.txtUnitID.Text = "1234"
        Assert.AreEqual("EPC  : " & New Zenvilix128(5, 1234).GetHexStringFull, frm.lblEPCValue.Text)
        Assert.IsTrue(frm.btnSendToPrinter.Enabled And frm.lblEPCValue.Visible)
        ' "5a" is not an integer, 200 is above the 7-bit limit 127, the unit ID is blank, and
        ' 1073741824 is one past the 30-bit limit 1073741823.
        For Each entry As String In {"5a/1234", "200/1234", "5/", "5/1073741824"}
            frm.txtTagType.Text = entry.Split("/"c)(0)
            frm.txtUnitID.Text = entry.Split("/"c)(1)
            Assert.IsFalse(frm.btnSendToPrinter.Enabled Or frm.lblEPCValue.Visible, entry)
        Next
    End Sub

    <Test>
    Public Sub PrintSendsTheLabelAndRefusesEntriesOutOfRange()
        Dim peer As TcpClient = Nothing
        Dim frm As FrmMain = ConnectedForm(peer)
        Dim messages As New List(Of String)
        ' Disposing the timer at End Using stops answering dialogs, so the second click below
        ' opens none.
        Using AnswerDialogs(Sub(f)
                                messages.Add(f.Text)
                                f.Close()
                            End Sub)
            frm.txtTagType.Text = "0"
            frm.txtUnitID.Text = "1234"
            frm.btnSendToPrinter.PerformClick()
        End Using
        ' The refused entry sends nothing to the printer; otherwise the bytes read below would not
        ' equal exactly one label format.
        Assert.AreEqual({"Invalid Entry"}, messages)

        frm.txtTagType.Text = "5"
        frm.btnSendToPrinter.PerformClick()
        Dim received As New StringBuilder
        Dim buffer(4095) As Byte
        ' Read throws after 5 seconds without data instead of blocking the test; reading stops at
        ' ESC Z, the end of an SBPL job.
        peer.ReceiveTimeout = 5000
        Do Until received.ToString().Contains(Chr(27) & "Z")
            received.Append(Encoding.ASCII.GetString(buffer, 0, peer.GetStream().Read(buffer, 0, buffer.Length)))
        Loop
        Assert.AreEqual(PrinterLabel.BuildLabelFormat(1234, 5, New Zenvilix128(5, 1234).GetHexString), received.ToString())
        ' The status returns to Idle once the worker reports the queue empty.
        WaitFor(Function() frm.lblPrinterStatus.Text = "Printer Service: Idle")
    End Sub

    <Test>
    Public Sub OptionsNeedThePasswordAndOkSavesTheSettings()
        Dim original As String = App.Configuration.PrinterIPAddress
        Dim seen As New List(Of String)
        Dim frm As New FrmMain
        frm.Show()
        ' The lambda captures this variable, so changing it before the second click changes what
        ' the dialog is given.
        Dim password As String = "wrong"
        Using AnswerDialogs(Sub(f)
                                seen.Add(f.Text)
                                If TypeOf f Is FrmEnterPassword Then
                                    CType(f, FrmEnterPassword).txtPassword.Text = password
                                    CType(f, FrmEnterPassword).btnOK.PerformClick()
                                ElseIf TypeOf f Is FrmOptions Then
                                    CType(f, FrmOptions).txtPrinterIPAddress.Text = "localhost"
                                    CType(f, FrmOptions).btnOK.PerformClick()
                                Else
                                    f.Close()
                                End If
                            End Sub)
            frm.mnuOptions.PerformClick()
            ' A wrong password shows only the "Invalid Password" box and never opens Options, so
            ' the file keeps its old address.
            Assert.AreEqual({"Enter Password", "Invalid Password"}, seen)
            Assert.AreEqual(original, AppSettings.Read().PrinterIPAddress)

            seen.Clear()
            password = "zenvilix"
            frm.mnuOptions.PerformClick()
        End Using
        Assert.AreEqual({"Enter Password", "Options"}, seen)
        Assert.AreEqual("localhost", AppSettings.Read().PrinterIPAddress)
        ' Restores the address in memory and in the settings file for the tests that follow.
        App.Configuration.PrinterIPAddress = original
        App.Configuration.Write()
    End Sub

End Class
