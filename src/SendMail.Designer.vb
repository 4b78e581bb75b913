<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SendMail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SendMail))
        Me.lblTo = New System.Windows.Forms.Label()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.lstTo = New System.Windows.Forms.CheckedListBox()
        Me.lblHead = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSend = New System.Windows.Forms.Button()
        Me.smallList = New System.Windows.Forms.ImageList(Me.components)
        Me.txtGDPR = New System.Windows.Forms.TextBox()
        Me.lblcc = New System.Windows.Forms.Label()
        Me.lstCC = New System.Windows.Forms.CheckedListBox()
        Me.lblBCC = New System.Windows.Forms.Label()
        Me.lstBCC = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblFiles = New System.Windows.Forms.Label()
        Me.lblAttach = New System.Windows.Forms.Label()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.lstFiles = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.tmrSend = New System.Windows.Forms.Timer(Me.components)
        Me.chkFile = New System.Windows.Forms.CheckBox()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTo
        '
        Me.lblTo.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTo.Location = New System.Drawing.Point(15, 75)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(26, 18)
        Me.lblTo.TabIndex = 32
        Me.lblTo.Text = "To:"
        '
        'chkAll
        '
        Me.chkAll.Checked = True
        Me.chkAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAll.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAll.Location = New System.Drawing.Point(56, 51)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(76, 19)
        Me.chkAll.TabIndex = 31
        Me.chkAll.Text = "Select All"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'lstTo
        '
        Me.lstTo.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTo.FormattingEnabled = True
        Me.lstTo.Location = New System.Drawing.Point(57, 76)
        Me.lstTo.Name = "lstTo"
        Me.lstTo.Size = New System.Drawing.Size(451, 76)
        Me.lstTo.TabIndex = 30
        '
        'lblHead
        '
        Me.lblHead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHead.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHead.Location = New System.Drawing.Point(54, 13)
        Me.lblHead.Name = "lblHead"
        Me.lblHead.Size = New System.Drawing.Size(453, 17)
        Me.lblHead.TabIndex = 29
        Me.lblHead.Text = "Please confirm that each of the following recipients should receive this message"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(431, 241)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 34
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSend
        '
        Me.cmdSend.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSend.Location = New System.Drawing.Point(356, 241)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(75, 23)
        Me.cmdSend.TabIndex = 33
        Me.cmdSend.Text = "Send"
        Me.cmdSend.UseVisualStyleBackColor = True
        '
        'smallList
        '
        Me.smallList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.smallList.ImageSize = New System.Drawing.Size(16, 16)
        Me.smallList.TransparentColor = System.Drawing.Color.Transparent
        '
        'txtGDPR
        '
        Me.txtGDPR.BackColor = System.Drawing.SystemColors.Control
        Me.txtGDPR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtGDPR.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGDPR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGDPR.Location = New System.Drawing.Point(57, 186)
        Me.txtGDPR.Multiline = True
        Me.txtGDPR.Name = "txtGDPR"
        Me.txtGDPR.ReadOnly = True
        Me.txtGDPR.Size = New System.Drawing.Size(450, 49)
        Me.txtGDPR.TabIndex = 35
        Me.txtGDPR.Text = resources.GetString("txtGDPR.Text")
        '
        'lblcc
        '
        Me.lblcc.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcc.Location = New System.Drawing.Point(15, 171)
        Me.lblcc.Name = "lblcc"
        Me.lblcc.Size = New System.Drawing.Size(26, 0)
        Me.lblcc.TabIndex = 38
        Me.lblcc.Text = "CC:"
        Me.lblcc.Visible = False
        '
        'lstCC
        '
        Me.lstCC.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCC.FormattingEnabled = True
        Me.lstCC.Location = New System.Drawing.Point(57, 171)
        Me.lstCC.Name = "lstCC"
        Me.lstCC.Size = New System.Drawing.Size(451, 4)
        Me.lstCC.TabIndex = 37
        '
        'lblBCC
        '
        Me.lblBCC.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBCC.Location = New System.Drawing.Point(15, 171)
        Me.lblBCC.Name = "lblBCC"
        Me.lblBCC.Size = New System.Drawing.Size(40, 0)
        Me.lblBCC.TabIndex = 40
        Me.lblBCC.Text = "BCC:"
        Me.lblBCC.Visible = False
        '
        'lstBCC
        '
        Me.lstBCC.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstBCC.FormattingEnabled = True
        Me.lstBCC.Location = New System.Drawing.Point(57, 161)
        Me.lstBCC.Name = "lstBCC"
        Me.lstBCC.Size = New System.Drawing.Size(451, 4)
        Me.lstBCC.TabIndex = 39
        Me.lstBCC.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(27, 171)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 0)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "To:"
        Me.Label1.Visible = False
        '
        'lblFiles
        '
        Me.lblFiles.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiles.Location = New System.Drawing.Point(15, 171)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.Size = New System.Drawing.Size(41, 0)
        Me.lblFiles.TabIndex = 70
        Me.lblFiles.Text = "Files:"
        Me.lblFiles.Visible = False
        '
        'lblAttach
        '
        Me.lblAttach.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttach.ForeColor = System.Drawing.Color.Red
        Me.lblAttach.Location = New System.Drawing.Point(54, 32)
        Me.lblAttach.Name = "lblAttach"
        Me.lblAttach.Size = New System.Drawing.Size(452, 15)
        Me.lblAttach.TabIndex = 71
        Me.lblAttach.Text = "This email has file attachments that should be confirmed below. "
        '
        'pbLogo
        '
        Me.pbLogo.Image = CType(resources.GetObject("pbLogo.Image"), System.Drawing.Image)
        Me.pbLogo.Location = New System.Drawing.Point(57, 241)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(267, 50)
        Me.pbLogo.TabIndex = 73
        Me.pbLogo.TabStop = False
        '
        'lstFiles
        '
        Me.lstFiles.CheckBoxes = True
        Me.lstFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstFiles.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstFiles.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFiles.ForeColor = System.Drawing.Color.Blue
        Me.lstFiles.FullRowSelect = True
        Me.lstFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstFiles.HideSelection = False
        Me.lstFiles.Location = New System.Drawing.Point(57, 181)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(451, 4)
        Me.lstFiles.TabIndex = 74
        Me.lstFiles.UseCompatibleStateImageBehavior = False
        Me.lstFiles.View = System.Windows.Forms.View.SmallIcon
        Me.lstFiles.Visible = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Filename"
        Me.ColumnHeader1.Width = 900
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextBox1.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(0, 303)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(556, 14)
        Me.TextBox1.TabIndex = 75
        Me.TextBox1.Text = "Copyright © 2018 CYVIFEN  "
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tmrSend
        '
        Me.tmrSend.Interval = 1000
        '
        'chkFile
        '
        Me.chkFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFile.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFile.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFile.Location = New System.Drawing.Point(270, 51)
        Me.chkFile.Name = "chkFile"
        Me.chkFile.Size = New System.Drawing.Size(238, 19)
        Me.chkFile.TabIndex = 76
        Me.chkFile.Text = "File this email after sending ?"
        Me.chkFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFile.UseVisualStyleBackColor = True
        '
        'SendMail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(556, 317)
        Me.Controls.Add(Me.chkFile)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lstFiles)
        Me.Controls.Add(Me.pbLogo)
        Me.Controls.Add(Me.lblAttach)
        Me.Controls.Add(Me.lblFiles)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblBCC)
        Me.Controls.Add(Me.lstBCC)
        Me.Controls.Add(Me.lblcc)
        Me.Controls.Add(Me.lstCC)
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
        Me.Name = "SendMail"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Confirm Sending"
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblHead As Label
    Friend WithEvents lstTo As CheckedListBox
    Friend WithEvents chkAll As CheckBox
    Friend WithEvents lblTo As Label
    Friend WithEvents cmdSend As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents smallList As ImageList
    Friend WithEvents txtGDPR As TextBox
    Friend WithEvents lblcc As Label
    Friend WithEvents lstCC As CheckedListBox
    Friend WithEvents lblBCC As Label
    Friend WithEvents lstBCC As CheckedListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblFiles As Label
    Friend WithEvents lblAttach As Label
    Friend WithEvents pbLogo As PictureBox
    Friend WithEvents lstFiles As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents tmrSend As Timer
    Friend WithEvents chkFile As CheckBox
End Class
