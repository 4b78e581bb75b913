<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendMeeting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSendMeeting))
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.lstTo = New System.Windows.Forms.CheckedListBox()
        Me.lblHead = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSend = New System.Windows.Forms.Button()
        Me.txtGDPR = New System.Windows.Forms.TextBox()
        Me.DtpStart = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.Tend = New System.Windows.Forms.DateTimePicker()
        Me.Tstart = New System.Windows.Forms.DateTimePicker()
        Me.chkAllDay = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.tmrSend = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbLogo
        '
        Me.pbLogo.Image = CType(resources.GetObject("pbLogo.Image"), System.Drawing.Image)
        Me.pbLogo.Location = New System.Drawing.Point(48, 255)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(267, 50)
        Me.pbLogo.TabIndex = 82
        Me.pbLogo.TabStop = False
        '
        'lblTo
        '
        Me.lblTo.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTo.Location = New System.Drawing.Point(12, 54)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(26, 18)
        Me.lblTo.TabIndex = 77
        Me.lblTo.Text = "To:"
        '
        'chkAll
        '
        Me.chkAll.Checked = True
        Me.chkAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAll.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAll.Location = New System.Drawing.Point(44, 29)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(76, 19)
        Me.chkAll.TabIndex = 76
        Me.chkAll.Text = "Select All"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'lstTo
        '
        Me.lstTo.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTo.FormattingEnabled = True
        Me.lstTo.Location = New System.Drawing.Point(45, 54)
        Me.lstTo.Name = "lstTo"
        Me.lstTo.Size = New System.Drawing.Size(451, 76)
        Me.lstTo.TabIndex = 75
        '
        'lblHead
        '
        Me.lblHead.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHead.Location = New System.Drawing.Point(42, 9)
        Me.lblHead.Name = "lblHead"
        Me.lblHead.Size = New System.Drawing.Size(475, 17)
        Me.lblHead.TabIndex = 74
        Me.lblHead.Text = "Please confirm that each of the following recipients should receive this invitation"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(418, 272)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 79
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSend
        '
        Me.cmdSend.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSend.Location = New System.Drawing.Point(337, 272)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(75, 23)
        Me.cmdSend.TabIndex = 78
        Me.cmdSend.Text = "Send"
        Me.cmdSend.UseVisualStyleBackColor = True
        '
        'txtGDPR
        '
        Me.txtGDPR.BackColor = System.Drawing.SystemColors.Control
        Me.txtGDPR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtGDPR.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGDPR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGDPR.Location = New System.Drawing.Point(45, 200)
        Me.txtGDPR.Multiline = True
        Me.txtGDPR.Name = "txtGDPR"
        Me.txtGDPR.ReadOnly = True
        Me.txtGDPR.Size = New System.Drawing.Size(450, 49)
        Me.txtGDPR.TabIndex = 80
        Me.txtGDPR.Text = resources.GetString("txtGDPR.Text")
        '
        'DtpStart
        '
        Me.DtpStart.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpStart.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpStart.Location = New System.Drawing.Point(143, 145)
        Me.DtpStart.Name = "DtpStart"
        Me.DtpStart.Size = New System.Drawing.Size(98, 23)
        Me.DtpStart.TabIndex = 83
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(45, 145)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 15)
        Me.Label1.TabIndex = 84
        Me.Label1.Text = "Start Time"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(45, 171)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 15)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "End Time"
        '
        'dtpEnd
        '
        Me.dtpEnd.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEnd.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnd.Location = New System.Drawing.Point(143, 171)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(98, 23)
        Me.dtpEnd.TabIndex = 85
        '
        'Tend
        '
        Me.Tend.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tend.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tend.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.Tend.Location = New System.Drawing.Point(247, 171)
        Me.Tend.Name = "Tend"
        Me.Tend.ShowUpDown = True
        Me.Tend.Size = New System.Drawing.Size(98, 23)
        Me.Tend.TabIndex = 88
        '
        'Tstart
        '
        Me.Tstart.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tstart.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tstart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.Tstart.Location = New System.Drawing.Point(247, 145)
        Me.Tstart.Name = "Tstart"
        Me.Tstart.ShowUpDown = True
        Me.Tstart.Size = New System.Drawing.Size(98, 23)
        Me.Tstart.TabIndex = 87
        '
        'chkAllDay
        '
        Me.chkAllDay.AutoSize = True
        Me.chkAllDay.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllDay.Location = New System.Drawing.Point(352, 147)
        Me.chkAllDay.Name = "chkAllDay"
        Me.chkAllDay.Size = New System.Drawing.Size(97, 19)
        Me.chkAllDay.TabIndex = 89
        Me.chkAllDay.Text = "All Day Event"
        Me.chkAllDay.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextBox1.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(0, 324)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(519, 14)
        Me.TextBox1.TabIndex = 90
        Me.TextBox1.Text = "Copyright © 2018 CYVIFEN  "
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tmrSend
        '
        Me.tmrSend.Interval = 1000
        '
        'frmSendMeeting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 338)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.chkAllDay)
        Me.Controls.Add(Me.Tend)
        Me.Controls.Add(Me.Tstart)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpEnd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DtpStart)
        Me.Controls.Add(Me.pbLogo)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.chkAll)
        Me.Controls.Add(Me.lstTo)
        Me.Controls.Add(Me.lblHead)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.txtGDPR)
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSendMeeting"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Confirm Sending Meeting"
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbLogo As PictureBox
    Friend WithEvents lblTo As Label
    Friend WithEvents chkAll As CheckBox
    Friend WithEvents lstTo As CheckedListBox
    Friend WithEvents lblHead As Label
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdSend As Button
    Friend WithEvents txtGDPR As TextBox
    Friend WithEvents DtpStart As DateTimePicker
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents dtpEnd As DateTimePicker
    Friend WithEvents Tend As DateTimePicker
    Friend WithEvents Tstart As DateTimePicker
    Friend WithEvents chkAllDay As CheckBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents tmrSend As Timer
End Class
