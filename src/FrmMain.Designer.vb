<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTagType = New System.Windows.Forms.TextBox()
        Me.lblTagType = New System.Windows.Forms.Label()
        Me.txtUnitID = New System.Windows.Forms.TextBox()
        Me.lblUnitID = New System.Windows.Forms.Label()
        Me.lblEPCValue = New System.Windows.Forms.Label()
        Me.btnSendToPrinter = New System.Windows.Forms.Button()
        Me.picNAPEX = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblPrinterStatus = New System.Windows.Forms.Label()
        Me.btnMenu = New System.Windows.Forms.Button()
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.picNAPEX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(221, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(406, 37)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Zenvilix128 Tag Creation"
        '
        'txtTagType
        '
        Me.txtTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTagType.Location = New System.Drawing.Point(362, 120)
        Me.txtTagType.MaxLength = 20
        Me.txtTagType.Name = "txtTagType"
        Me.txtTagType.Size = New System.Drawing.Size(208, 35)
        Me.txtTagType.TabIndex = 12
        '
        'lblTagType
        '
        Me.lblTagType.AutoSize = True
        Me.lblTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagType.Location = New System.Drawing.Point(233, 123)
        Me.lblTagType.Name = "lblTagType"
        Me.lblTagType.Size = New System.Drawing.Size(123, 29)
        Me.lblTagType.TabIndex = 11
        Me.lblTagType.Text = "TAG Type:"
        '
        'txtUnitID
        '
        Me.txtUnitID.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnitID.Location = New System.Drawing.Point(329, 183)
        Me.txtUnitID.MaxLength = 20
        Me.txtUnitID.Name = "txtUnitID"
        Me.txtUnitID.Size = New System.Drawing.Size(241, 35)
        Me.txtUnitID.TabIndex = 14
        '
        'lblUnitID
        '
        Me.lblUnitID.AutoSize = True
        Me.lblUnitID.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnitID.Location = New System.Drawing.Point(233, 183)
        Me.lblUnitID.Name = "lblUnitID"
        Me.lblUnitID.Size = New System.Drawing.Size(90, 29)
        Me.lblUnitID.TabIndex = 13
        Me.lblUnitID.Text = "Unit ID:"
        '
        'lblEPCValue
        '
        Me.lblEPCValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEPCValue.Location = New System.Drawing.Point(42, 310)
        Me.lblEPCValue.Name = "lblEPCValue"
        Me.lblEPCValue.Size = New System.Drawing.Size(720, 37)
        Me.lblEPCValue.TabIndex = 15
        Me.lblEPCValue.Tag = "EPC:"
        Me.lblEPCValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblEPCValue.Visible = False
        '
        'btnSendToPrinter
        '
        Me.btnSendToPrinter.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnSendToPrinter.Enabled = False
        Me.btnSendToPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSendToPrinter.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.btnSendToPrinter.Location = New System.Drawing.Point(350, 246)
        Me.btnSendToPrinter.Name = "btnSendToPrinter"
        Me.btnSendToPrinter.Size = New System.Drawing.Size(113, 47)
        Me.btnSendToPrinter.TabIndex = 107
        Me.btnSendToPrinter.Text = "Print"
        Me.btnSendToPrinter.UseVisualStyleBackColor = False
        '
        'picNAPEX
        '
        Me.picNAPEX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picNAPEX.Image = My.Resources.Resources.NorthernApexRFIDLogo255x133
        Me.picNAPEX.Location = New System.Drawing.Point(636, 0)
        Me.picNAPEX.Name = "picNAPEX"
        Me.picNAPEX.Size = New System.Drawing.Size(164, 92)
        Me.picNAPEX.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNAPEX.TabIndex = 109
        Me.picNAPEX.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.ZenvilixLogoTemp
        Me.PictureBox1.Location = New System.Drawing.Point(-1, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(212, 92)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 108
        Me.PictureBox1.TabStop = False
        '
        'lblPrinterStatus
        '
        Me.lblPrinterStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPrinterStatus.AutoSize = True
        Me.lblPrinterStatus.BackColor = System.Drawing.Color.Red
        Me.lblPrinterStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrinterStatus.ForeColor = System.Drawing.Color.White
        Me.lblPrinterStatus.Location = New System.Drawing.Point(12, 405)
        Me.lblPrinterStatus.Name = "lblPrinterStatus"
        Me.lblPrinterStatus.Size = New System.Drawing.Size(210, 33)
        Me.lblPrinterStatus.TabIndex = 110
        Me.lblPrinterStatus.Tag = ""
        Me.lblPrinterStatus.Text = "Printer Status: Disconnected"
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMenu.Image = CType(resources.GetObject("btnMenu.Image"), System.Drawing.Image)
        Me.btnMenu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.Location = New System.Drawing.Point(624, 368)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnMenu.Size = New System.Drawing.Size(164, 73)
        Me.btnMenu.TabIndex = 111
        Me.btnMenu.Text = "Menu"
        Me.btnMenu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnMenu.UseVisualStyleBackColor = False
        '
        'cmsMenu
        '
        Me.cmsMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuSep1, Me.mnuExit})
        Me.cmsMenu.Name = "cmsMenu"
        Me.cmsMenu.Size = New System.Drawing.Size(181, 100)
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(180, 34)
        Me.mnuOptions.Text = "Options"
        '
        'mnuSep1
        '
        Me.mnuSep1.Name = "mnuSep1"
        Me.mnuSep1.Size = New System.Drawing.Size(177, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(180, 34)
        Me.mnuExit.Text = "Exit"
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AntiqueWhite
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.btnMenu)
        Me.Controls.Add(Me.lblPrinterStatus)
        Me.Controls.Add(Me.picNAPEX)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnSendToPrinter)
        Me.Controls.Add(Me.lblEPCValue)
        Me.Controls.Add(Me.txtUnitID)
        Me.Controls.Add(Me.lblUnitID)
        Me.Controls.Add(Me.txtTagType)
        Me.Controls.Add(Me.lblTagType)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmMain"
        Me.Text = "CabineTrack - Zenvilix128"
        CType(Me.picNAPEX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTagType As System.Windows.Forms.TextBox
    Friend WithEvents lblTagType As System.Windows.Forms.Label
    Friend WithEvents txtUnitID As System.Windows.Forms.TextBox
    Friend WithEvents lblUnitID As System.Windows.Forms.Label
    Friend WithEvents lblEPCValue As Label
    Friend WithEvents btnSendToPrinter As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents picNAPEX As PictureBox
    Friend WithEvents lblPrinterStatus As Label
    Friend WithEvents btnMenu As Button
    Friend WithEvents cmsMenu As ContextMenuStrip
    Friend WithEvents mnuOptions As ToolStripMenuItem
    Friend WithEvents mnuSep1 As ToolStripSeparator
    Friend WithEvents mnuExit As ToolStripMenuItem
End Class
