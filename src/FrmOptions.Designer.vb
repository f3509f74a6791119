<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmOptions
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblPrinterIPAddress = New System.Windows.Forms.Label()
        Me.txtPrinterIPAddress = New System.Windows.Forms.TextBox()
        Me.lblCoreEndPointName = New System.Windows.Forms.Label()
        Me.txtCoreEndPointName = New System.Windows.Forms.TextBox()
        Me.lblStationName = New System.Windows.Forms.Label()
        Me.txtStationName = New System.Windows.Forms.TextBox()
        Me.lblMaxTagsOnScreen = New System.Windows.Forms.Label()
        Me.nudMaxTagsOnScreen = New System.Windows.Forms.NumericUpDown()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.nudMaxTagsOnScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPrinterIPAddress
        '
        Me.lblPrinterIPAddress.AutoSize = True
        Me.lblPrinterIPAddress.Location = New System.Drawing.Point(20, 28)
        Me.lblPrinterIPAddress.Name = "lblPrinterIPAddress"
        Me.lblPrinterIPAddress.TabIndex = 0
        Me.lblPrinterIPAddress.Text = "Printer IP Address:"
        '
        'txtPrinterIPAddress
        '
        Me.txtPrinterIPAddress.Location = New System.Drawing.Point(300, 25)
        Me.txtPrinterIPAddress.Name = "txtPrinterIPAddress"
        Me.txtPrinterIPAddress.Size = New System.Drawing.Size(300, 35)
        Me.txtPrinterIPAddress.TabIndex = 1
        '
        'lblCoreEndPointName
        '
        Me.lblCoreEndPointName.AutoSize = True
        Me.lblCoreEndPointName.Location = New System.Drawing.Point(20, 83)
        Me.lblCoreEndPointName.Name = "lblCoreEndPointName"
        Me.lblCoreEndPointName.TabIndex = 2
        Me.lblCoreEndPointName.Text = "Core End Point Name:"
        '
        'txtCoreEndPointName
        '
        Me.txtCoreEndPointName.Location = New System.Drawing.Point(300, 80)
        Me.txtCoreEndPointName.Name = "txtCoreEndPointName"
        Me.txtCoreEndPointName.Size = New System.Drawing.Size(300, 35)
        Me.txtCoreEndPointName.TabIndex = 3
        '
        'lblStationName
        '
        Me.lblStationName.AutoSize = True
        Me.lblStationName.Location = New System.Drawing.Point(20, 138)
        Me.lblStationName.Name = "lblStationName"
        Me.lblStationName.TabIndex = 4
        Me.lblStationName.Text = "Station Name:"
        '
        'txtStationName
        '
        Me.txtStationName.Location = New System.Drawing.Point(300, 135)
        Me.txtStationName.Name = "txtStationName"
        Me.txtStationName.Size = New System.Drawing.Size(300, 35)
        Me.txtStationName.TabIndex = 5
        '
        'lblMaxTagsOnScreen
        '
        Me.lblMaxTagsOnScreen.AutoSize = True
        Me.lblMaxTagsOnScreen.Location = New System.Drawing.Point(20, 193)
        Me.lblMaxTagsOnScreen.Name = "lblMaxTagsOnScreen"
        Me.lblMaxTagsOnScreen.TabIndex = 6
        Me.lblMaxTagsOnScreen.Text = "Max Tags On Screen:"
        '
        'nudMaxTagsOnScreen
        '
        Me.nudMaxTagsOnScreen.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudMaxTagsOnScreen.Location = New System.Drawing.Point(300, 190)
        Me.nudMaxTagsOnScreen.Name = "nudMaxTagsOnScreen"
        Me.nudMaxTagsOnScreen.Size = New System.Drawing.Size(300, 35)
        Me.nudMaxTagsOnScreen.TabIndex = 7
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(350, 250)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(120, 47)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(480, 250)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(120, 47)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'FrmOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(14.0!, 29.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AntiqueWhite
        Me.ClientSize = New System.Drawing.Size(624, 320)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtPrinterIPAddress)
        Me.Controls.Add(Me.lblPrinterIPAddress)
        Me.Controls.Add(Me.txtCoreEndPointName)
        Me.Controls.Add(Me.lblCoreEndPointName)
        Me.Controls.Add(Me.txtStationName)
        Me.Controls.Add(Me.lblStationName)
        Me.Controls.Add(Me.nudMaxTagsOnScreen)
        Me.Controls.Add(Me.lblMaxTagsOnScreen)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        CType(Me.nudMaxTagsOnScreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPrinterIPAddress As System.Windows.Forms.Label
    Friend WithEvents txtPrinterIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblCoreEndPointName As System.Windows.Forms.Label
    Friend WithEvents txtCoreEndPointName As System.Windows.Forms.TextBox
    Friend WithEvents lblStationName As System.Windows.Forms.Label
    Friend WithEvents txtStationName As System.Windows.Forms.TextBox
    Friend WithEvents lblMaxTagsOnScreen As System.Windows.Forms.Label
    Friend WithEvents nudMaxTagsOnScreen As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
