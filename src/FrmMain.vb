' Lets an operator type a tag type and a unit ID, builds a Zenvilix128 tag from them, shows its
' EPC in hex and sends a label built from the tag to a printer through a PrinterControl. On load
' it sets up logging and validation rules, starts the printer service and registers the
' Zenvilix128 factory. Both text boxes rebuild the tag on every change, and Print is enabled only
' when the build succeeds. Printer events may come from other threads, so they are reposted to the
' UI thread before they touch any control. The password-protected options menu stops the service,
' shows the options dialog and starts a new service. Closing stops the service, ends ZenvilixPRA
' processes that have no window title and saves the window bounds.
Imports CabineTrack.Zenvilix.Printer.PrinterControl
Imports NAPEX
Imports NAPEX.CabineTrack.TagStructure
Imports NorthernApex
Imports NorthernApex.Logger
Imports NorthernApex.Windows.Forms
Imports NorthernApex.RFID.EPCglobal.TDS

Public Class FrmMain
    ''' <summary>
    ''' Replaced with a new instance each time ToggleLabelPrinterService runs, and set to Nothing by
    ''' ShutdownPrinterService.
    ''' </summary>
    Private m_PrinterControl As PrinterControl
    Private ConnectionAttempts As Boolean = False
    Private PreviousAttemptStatus As Integer = 0
    Private TotalConnectonAttempts As Integer = 0
    ''' <summary>
    ''' Holds the last tag that CreateZenvilixData built successfully; btnSendToPrinter_Click prints
    ''' from it.
    ''' </summary>
    Private Zenvilix128Tag As Zenvilix128
    ''' <summary>
    ''' Created in OnLoad, which must happen before InitializeValidationRules adds rules to it.
    ''' </summary>
    Private ValidationHandler As FormValidator

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        If App.Configuration.VerboseLoggingEnabled Then
            AppLogger.Add(New FileLogger(LogLevel.Debug))
        Else
            AppLogger.Add(New FileLogger(LogLevel.Error))
        End If

        ValidationHandler = New FormValidator

        MyBase.OnLoad(e)

        ' This needs ValidationHandler, which is assigned a few lines above.
        InitializeValidationRules()

        Try
            If App.Configuration.VerboseLoggingEnabled Then
                AppLogger.Add(New FileLogger(LogLevel.Trace))
            Else
                AppLogger.Add(New FileLogger(LogLevel.Error))
            End If

            ' ToggleLabelPrinterService catches its own errors, so a printer that can't be reached
            ' doesn't stop the form loading, and the factory registration below still runs.
            ToggleLabelPrinterService()
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Fatal, "Form: {0}", ex.Message & Constants.vbNewLine & ex.ToString)
        End Try

        Zenvilix128Factory.Register()

        Refresh()

    End Sub
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)

        MyBase.OnFormClosing(e)

        ' Event handlers are detached here before the printer control is shut down, so no status
        ' events arrive while the form is closing.
        ShutdownPrinterService()

        ' Only ZenvilixPRA processes with no main window title are killed; ones showing a window
        ' are left running.
        Dim CheckProcess() As Process = Process.GetProcessesByName("ZenvilixPRA")

        For Each Item As Process In CheckProcess
            If Item.MainWindowTitle = "" Then
                Item.Kill()
            End If
        Next

    End Sub
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)

        MyBase.OnFormClosed(e)
        SaveWindowState()

    End Sub
    ''' <summary>
    ''' When the form is maximized or minimized, Bounds doesn't give the normal-size rectangle, so
    ''' RestoreBounds is saved instead. That way the next start restores the normal size and
    ''' position, together with the saved WindowState.
    ''' </summary>
    Protected Sub SaveWindowState()

        'Saves the form's state/position
        If WindowState = FormWindowState.Normal Then
            App.Configuration.Bounds = Bounds
        Else
            App.Configuration.Bounds = RestoreBounds
        End If

        App.Configuration.WindowState = WindowState
        App.Configuration.Previous_Time_Interval = Now
        App.Configuration.Write()

    End Sub
    ''' <summary>
    ''' Hashes the typed password with EncryptStringSHA256 and compares it as an exact string with
    ''' the stored hash. It returns True only on a match. A wrong password shows a message and
    ''' leaves Cancelled unchanged. Closing the dialog without OK sets Cancelled to True. An
    ''' exception is logged, and the function returns False.
    ''' </summary>
    Protected Function CheckPasswordEntry(ByVal EncryptedValidPassword As String, Optional ByRef Cancelled As Boolean = False) As Boolean

        'Checks to see if a password that has been entered is correct
        Dim PasswordValid As Boolean = False

        Try
            Using frmPassword As New FrmEnterPassword
                If frmPassword.ShowDialog() = DialogResult.OK Then
                    If NorthernApex.Utility.Security.EncryptStringSHA256(frmPassword.Password) = EncryptedValidPassword Then
                        PasswordValid = True
                    Else
                        MessageBox.Show("Sorry, incorrect password entered!" & Constants.vbNewLine _
                                        & "Please re-enter the password.", "Invalid Password", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    Cancelled = True
                End If
            End Using
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Fatal, "Password Error: {0}", ex)
        End Try

        Return PasswordValid

    End Function

    Private Sub InitializeValidationRules()

        ' ValidateEntries reports a failure of this rule with the message "TAG Type from 1-127".
        ValidationHandler.AddInteger(txtTagType, 0, 1, 127, False, False)
        ' 1073741823 is 2^30 - 1, below the Integer maximum, so a validated Unit ID also fits the
        ' CInt in CreateZenvilixData.
        ValidationHandler.AddDouble(txtUnitID, 0, 1, 1073741823, 10, False, False)
    End Sub
    ''' <summary>
    ''' Checks the tag type first and stops at the first invalid control, moving focus there so the
    ''' user can correct it. An exception during validation also returns False, after it has been
    ''' logged and shown.
    ''' </summary>
    Private Function ValidateEntries() As Boolean

        Try
            If ValidationHandler.IsControlValid(txtTagType) = False Then

                BigMessageBox.Show("Please enter a TAG Type from 1-127." & vbNewLine, "Invalid Entry",
                                     MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                txtTagType.Select()

                Return False
            End If

            If ValidationHandler.IsControlValid(txtUnitID) = False Then

                BigMessageBox.Show("Please enter a alphanumeric UNIT ID" & vbNewLine, "Invalid Entry",
                                     MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                txtUnitID.Select()

                Return False
            End If

            Return True

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0} Error validating form entries. {1}", Me.Text, ex.Message & vbNewLine & ex.ToString)
            BigMessageBox.Show("Sorry, unable to validate the form entries for the Zenvilix128 tag.", "Invalid Entry",
                                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            Return False
        End Try

    End Function
    Private Function CreateZenvilixData() As Boolean

        Try
            ' CInt throws on empty, non-numeric or beyond-Integer text, and the catch turns that
            ' into False so Print is disabled. A decimal entry is rounded, so "2.5" becomes 2. If
            ' construction throws, Zenvilix128Tag keeps its previous value.
            Zenvilix128Tag = New Zenvilix128(CInt(txtTagType.Text), CInt(txtUnitID.Text))
            ' Shows the full hex string. The printed label uses GetHexString instead.
            lblEPCValue.Text = "EPC  : " & Zenvilix128Tag.GetHexStringFull

            ' Return True on success
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    Private Sub ClearFormData()

        'Clear Form Data 
        Try
            txtTagType.Text = String.Empty
            txtUnitID.Text = String.Empty

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0} Error clearing form entries. {1}", Me.Text, ex.Message & vbNewLine & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the menu at the button's top-left screen point, growing up and to the right, so it
    ''' sits above the button.
    ''' </summary>
    Private Sub frmMain_btnMenu_Click(sender As Object, e As EventArgs) Handles btnMenu.Click
        cmsMenu.Show(btnMenu.PointToScreen(New Point(0, 0)), ToolStripDropDownDirection.AboveRight)
    End Sub
    Private Sub frmMain_mnuOptions_Click(sender As Object, e As EventArgs) Handles mnuOptions.Click

        Try

            Dim PasswordIsCorrect As Boolean
            Dim Cancelled As Boolean = False

            'check the password required to access the Config group
            PasswordIsCorrect = CheckPasswordEntry(App.Configuration.InstalledResourceCode, Cancelled)

            ' A wrong password and a cancelled dialog both end here; Cancelled isn't read further.
            If PasswordIsCorrect = False Then Exit Sub

            ' The service is stopped before the dialog opens, so the restart below builds a new
            ' PrinterControl from the configuration as it stands after the dialog.
            ShutdownPrinterService()
            ' m_PrinterControl is now Nothing, so the status label shows Disconnected in red while
            ' the dialog is open.
            UpdateConnectionStatus()

            Using frm As New FrmOptions(Not PasswordIsCorrect)

                frm.ShowDialog()

                ToggleLabelPrinterService()

            End Using
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Fatal, "frmMain_mnuOptions_Click: {0}", ex)
        End Try

    End Sub
    Private Sub Exit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Rebuilds the tag only when both boxes have text. A failed build disables Print and hides the
    ''' EPC label, but Zenvilix128Tag keeps its previous value. txtUnitID_TextChanged has the same
    ''' body, so change both together.
    ''' </summary>
    Private Sub txtTagType_TextChanged(sender As Object, e As EventArgs) Handles txtTagType.TextChanged

        If txtTagType.Text <> "" And txtUnitID.Text <> "" Then
            If CreateZenvilixData() Then
                btnSendToPrinter.Enabled = True
                btnSendToPrinter.ForeColor = SystemColors.ControlText
                lblEPCValue.Visible = True
            Else
                btnSendToPrinter.Enabled = False
                btnSendToPrinter.ForeColor = SystemColors.ButtonShadow
                lblEPCValue.Text = ""
                lblEPCValue.Visible = False
            End If
        Else
            btnSendToPrinter.Enabled = False
            btnSendToPrinter.ForeColor = SystemColors.ButtonShadow
            lblEPCValue.Text = ""
            lblEPCValue.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Same as txtTagType_TextChanged. Either box can complete the pair, so each box triggers the
    ''' rebuild.
    ''' </summary>
    Private Sub txtUnitID_TextChanged(sender As Object, e As EventArgs) Handles txtUnitID.TextChanged

        If txtTagType.Text <> "" And txtUnitID.Text <> "" Then
            If CreateZenvilixData() Then
                btnSendToPrinter.Enabled = True
                btnSendToPrinter.ForeColor = SystemColors.ControlText
                lblEPCValue.Visible = True
            Else
                btnSendToPrinter.Enabled = False
                btnSendToPrinter.ForeColor = SystemColors.ButtonShadow
                lblEPCValue.Text = ""
                lblEPCValue.Visible = False
            End If
        Else
            btnSendToPrinter.Enabled = False
            btnSendToPrinter.ForeColor = SystemColors.ButtonShadow
            lblEPCValue.Text = ""
            lblEPCValue.Visible = False
        End If
    End Sub

#Region "Label Printer Service"
    ''' <summary>
    ''' Doesn't stop an existing control. OnLoad calls it while m_PrinterControl is still unset, and
    ''' the options menu calls ShutdownPrinterService first. The printer address is read from the
    ''' configuration on each call.
    ''' </summary>
    Private Sub ToggleLabelPrinterService()

        Try
            Dim PrinterCfg As New SatoConfig(App.Configuration.PrinterIPAddress, False)
            m_PrinterControl = New PrinterControl(PrinterCfg)
            AddHandler m_PrinterControl.ConnectionStatusChanged, AddressOf PrinterControlConnStatusChanged
            AddHandler m_PrinterControl.LabelPrinted, AddressOf PrinterControlLabelPrinted
            AddHandler m_PrinterControl.PrintQueueEmpty, AddressOf PrinterControlPrintQueueEmpty
            AddHandler m_PrinterControl.StateChange, AddressOf PrinterControlStateChange

            m_PrinterControl.Start()

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0} Error toggle Label Printer Service state. {1}", Me.Text, ex.Message & vbNewLine & ex.ToString)
        End Try
    End Sub
    Private Sub ShutdownPrinterService()

        Try
            ' Handlers are removed before the waits below, so events raised during shutdown don't
            ' update the form.
            RemoveHandler m_PrinterControl.ConnectionStatusChanged, AddressOf PrinterControlConnStatusChanged
            RemoveHandler m_PrinterControl.LabelPrinted, AddressOf PrinterControlLabelPrinted
            RemoveHandler m_PrinterControl.PrintQueueEmpty, AddressOf PrinterControlPrintQueueEmpty
            RemoveHandler m_PrinterControl.StateChange, AddressOf PrinterControlStateChange

            If m_PrinterControl IsNot Nothing Then
                m_PrinterControl.ShutdownWithWait(2000)
            End If

            ' Repeats until WaitForShutdown(2500) returns True, sleeping 500 ms after each False.
            ' This blocks the UI thread for as long as the control takes to stop.
            While m_PrinterControl IsNot Nothing AndAlso
                    m_PrinterControl.WaitForShutdown(2500) = False

                Threading.Thread.Sleep(500)

            End While

            ' As a last step, a control that still reports IsRunning is shut down without waiting.
            If m_PrinterControl IsNot Nothing AndAlso m_PrinterControl.IsRunning Then
                m_PrinterControl.Shutdown()
            End If
            ' Clearing the field makes UpdateConnectionStatus report Disconnected, and it lets the
            ' next ToggleLabelPrinterService start from scratch.
            m_PrinterControl = Nothing

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0} Error trying to shutdown Label Printer Service. {1}", Me.Text, ex.Message & vbNewLine & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Called off the UI thread, it reposts itself with the same arguments through BeginInvoke and
    ''' returns at once. On the UI thread it ignores connected and reads IsConnected from
    ''' m_PrinterControl.
    ''' </summary>
    Private Sub PrinterControlConnStatusChanged(ByVal obj As PrinterControl, ByVal connected As Boolean)

        If Me.InvokeRequired Then
            Me.BeginInvoke(New PrinterControl.ConnectionStatusChangedDelegate(AddressOf PrinterControlConnStatusChanged), New Object() {obj, connected})
        Else
            UpdateConnectionStatus()
        End If

    End Sub
    ''' <summary>
    ''' Marshals to the UI thread in the same way as PrinterControlConnStatusChanged. SetStatus and
    ''' UpdateConnectionStatus both write lblPrinterStatus, so whichever event ran last decides what
    ''' the label shows.
    ''' </summary>
    Private Sub PrinterControlStateChange(ByVal obj As PrinterControl, ByVal state As CtrlState)

        Try

            If Me.InvokeRequired Then
                Me.BeginInvoke(New PrinterControl.StateChangeDelegate(AddressOf PrinterControlStateChange), New Object() {obj, state})
            Else
                SetStatus(state)
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Fatal, "Error handling state change. {0}", ex.Message & vbNewLine & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Maps each state to a text and colours. For example, CtrlState.Idle gives "Printer Service:
    ''' Idle" in black on lime green. Stopped, Faulted and any unlisted value show white on red. The
    ''' starting values match Initializing.
    ''' </summary>
    Private Sub SetStatus(ByVal state As CtrlState)

        Try
            Dim stateMsg As String = "Initializing"
            Dim fgColor As Color = Color.Black
            Dim bgColor As Color = Color.Yellow

            Select Case state
                Case CtrlState.Initializing
                    stateMsg = "Initializing"
                    fgColor = Color.Black
                    bgColor = Color.Yellow
                Case CtrlState.Stopped
                    stateMsg = "Stopped"
                    fgColor = Color.White
                    bgColor = Color.Red
                Case CtrlState.Faulted
                    stateMsg = "Faulted"
                    fgColor = Color.White
                    bgColor = Color.Red
                Case CtrlState.Idle
                    stateMsg = "Idle"
                    fgColor = Color.Black
                    bgColor = Color.LimeGreen
                Case CtrlState.PrintingLabel
                    stateMsg = "PrintingLabel"
                    fgColor = Color.Black
                    bgColor = Color.Green
                Case Else
                    stateMsg = "State Unknown"
                    fgColor = Color.White
                    bgColor = Color.Red
            End Select
            lblPrinterStatus.Text = "Printer Service: " & stateMsg
            lblPrinterStatus.ForeColor = fgColor
            lblPrinterStatus.BackColor = bgColor
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0} Error setting printer status. {1}", Me.Text, ex.Message & vbNewLine & ex.ToString)
        End Try
    End Sub
    Private Sub PrinterControlPrintQueueEmpty(ByVal obj As PrinterControl)
    End Sub

    ''' <summary>
    ''' A missing control counts as disconnected. The label then reads "Printer Status:
    ''' Disconnected" in white on red.
    ''' </summary>
    Private Sub UpdateConnectionStatus()

        Try

            Dim PrinterIsConnected As Boolean = False

            If m_PrinterControl IsNot Nothing Then
                PrinterIsConnected = m_PrinterControl.IsConnected
            End If

            Dim PrinterStatus As String = String.Format("Printer Status: {0}",
                                                    If(PrinterIsConnected, "Connected", "Disconnected"))


            lblPrinterStatus.Text = PrinterStatus
            lblPrinterStatus.ForeColor = If(PrinterIsConnected, Color.Black, Color.White)
            lblPrinterStatus.BackColor = If(PrinterIsConnected, Color.LimeGreen, Color.Red)

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0} Error updating connection status. {1}", Me.Text, ex.Message & vbNewLine & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Only writes a Debug log entry on the UI thread. The file name in the message is fixed text.
    ''' </summary>
    Private Sub PrinterControlLabelPrinted(ByVal obj As PrinterControl, ByVal succeed As Boolean, ByVal info As String)

        If Me.InvokeRequired Then
            Me.BeginInvoke(New PrinterControl.LabelPrintedDelegate(AddressOf PrinterControlLabelPrinted), New Object() {obj, succeed, info})
        Else
            AppLogger.LogMsg(LogLevel.Debug, "Label Printed({0}): {1}, Info: {2}", "Generic.cfg", succeed.ToString(), info)
        End If

    End Sub

    Private Sub btnSendToPrinter_Click(sender As Object, e As EventArgs) Handles btnSendToPrinter.Click
        Try
            ' Entries are validated again here even though Print is enabled only after a
            ' successful build. This catches text that passes CInt but fails the validation rules.
            If ValidateEntries() = True Then
                ' When there is no tag or the printer isn't connected, the click does nothing and
                ' shows no message.
                If (Zenvilix128Tag IsNot Nothing) And m_PrinterControl.IsConnected Then

                    ' The label is built from the tag's UnitId, its IdType and the shorter
                    ' GetHexString, not the full string shown on the form.
                    Dim UnitTagLabelData As String = PrinterLabel.BuildLabelFormat(Zenvilix128Tag.UnitId, Zenvilix128Tag.IdType, Zenvilix128Tag.GetHexString)

                    AppLogger.LogMsg(LogLevel.Debug, "3-line Label Format Processed: {0}", UnitTagLabelData)

                    m_PrinterControl.SendLabelFormat(UnitTagLabelData)

                End If
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0} Error sending data to printer. {1}", Me.Text, ex.Message & vbNewLine & ex.ToString)
        End Try
    End Sub

#End Region

End Class
