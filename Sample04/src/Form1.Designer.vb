<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.btnEntryRead = New System.Windows.Forms.Button
        Me.btnEntryWrite = New System.Windows.Forms.Button
        Me.txtR16 = New System.Windows.Forms.TextBox
        Me.txtR15 = New System.Windows.Forms.TextBox
        Me.txtR14 = New System.Windows.Forms.TextBox
        Me.txtR13 = New System.Windows.Forms.TextBox
        Me.txtR12 = New System.Windows.Forms.TextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.txtR11 = New System.Windows.Forms.TextBox
        Me.txtR10 = New System.Windows.Forms.TextBox
        Me.txtR9 = New System.Windows.Forms.TextBox
        Me.txtR8 = New System.Windows.Forms.TextBox
        Me.txtR7 = New System.Windows.Forms.TextBox
        Me.btnRead = New System.Windows.Forms.Button
        Me.txtR6 = New System.Windows.Forms.TextBox
        Me.txtWrite32 = New System.Windows.Forms.TextBox
        Me.groupBox3 = New System.Windows.Forms.GroupBox
        Me.txtR5 = New System.Windows.Forms.TextBox
        Me.txtR4 = New System.Windows.Forms.TextBox
        Me.txtR3 = New System.Windows.Forms.TextBox
        Me.txtR2 = New System.Windows.Forms.TextBox
        Me.txtR1 = New System.Windows.Forms.TextBox
        Me.txtW16 = New System.Windows.Forms.TextBox
        Me.txtW15 = New System.Windows.Forms.TextBox
        Me.txtW14 = New System.Windows.Forms.TextBox
        Me.txtW13 = New System.Windows.Forms.TextBox
        Me.txtW12 = New System.Windows.Forms.TextBox
        Me.txtW11 = New System.Windows.Forms.TextBox
        Me.txtW10 = New System.Windows.Forms.TextBox
        Me.txtW9 = New System.Windows.Forms.TextBox
        Me.txtW8 = New System.Windows.Forms.TextBox
        Me.txtW7 = New System.Windows.Forms.TextBox
        Me.txtW6 = New System.Windows.Forms.TextBox
        Me.txtW5 = New System.Windows.Forms.TextBox
        Me.txtW4 = New System.Windows.Forms.TextBox
        Me.txtW3 = New System.Windows.Forms.TextBox
        Me.txtW2 = New System.Windows.Forms.TextBox
        Me.txtW1 = New System.Windows.Forms.TextBox
        Me.btnWrite = New System.Windows.Forms.Button
        Me.txtRead32 = New System.Windows.Forms.TextBox
        Me.txtRead16 = New System.Windows.Forms.TextBox
        Me.btnWriteU32 = New System.Windows.Forms.Button
        Me.btnReadU32 = New System.Windows.Forms.Button
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.txtWrite16 = New System.Windows.Forms.TextBox
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.txtDA5 = New System.Windows.Forms.TextBox
        Me.txtDA4 = New System.Windows.Forms.TextBox
        Me.txtDA3 = New System.Windows.Forms.TextBox
        Me.txtDA2 = New System.Windows.Forms.TextBox
        Me.txtDA1 = New System.Windows.Forms.TextBox
        Me.txtDA0 = New System.Windows.Forms.TextBox
        Me.label9 = New System.Windows.Forms.Label
        Me.btnexecmd = New System.Windows.Forms.Button
        Me.txtcmdcode = New System.Windows.Forms.TextBox
        Me.label8 = New System.Windows.Forms.Label
        Me.txtOffset = New System.Windows.Forms.TextBox
        Me.label7 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.txtEP5 = New System.Windows.Forms.TextBox
        Me.txtEP4 = New System.Windows.Forms.TextBox
        Me.txtEP3 = New System.Windows.Forms.TextBox
        Me.txtEP2 = New System.Windows.Forms.TextBox
        Me.txtEP1 = New System.Windows.Forms.TextBox
        Me.txtEP0 = New System.Windows.Forms.TextBox
        Me.txtLP5 = New System.Windows.Forms.TextBox
        Me.txtLP4 = New System.Windows.Forms.TextBox
        Me.txtLP3 = New System.Windows.Forms.TextBox
        Me.txtLP2 = New System.Windows.Forms.TextBox
        Me.txtLP1 = New System.Windows.Forms.TextBox
        Me.txtLP0 = New System.Windows.Forms.TextBox
        Me.label5 = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.txtIntCode = New System.Windows.Forms.TextBox
        Me.txtIntCount = New System.Windows.Forms.TextBox
        Me.txtpldversion = New System.Windows.Forms.TextBox
        Me.label2 = New System.Windows.Forms.Label
        Me.txtdipswitch = New System.Windows.Forms.TextBox
        Me.btngetdip = New System.Windows.Forms.Button
        Me.groupBox3.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEntryRead
        '
        Me.btnEntryRead.Location = New System.Drawing.Point(601, 101)
        Me.btnEntryRead.Name = "btnEntryRead"
        Me.btnEntryRead.Size = New System.Drawing.Size(88, 25)
        Me.btnEntryRead.TabIndex = 38
        Me.btnEntryRead.Text = "Read"
        Me.btnEntryRead.UseVisualStyleBackColor = True
        '
        'btnEntryWrite
        '
        Me.btnEntryWrite.Location = New System.Drawing.Point(601, 39)
        Me.btnEntryWrite.Name = "btnEntryWrite"
        Me.btnEntryWrite.Size = New System.Drawing.Size(88, 25)
        Me.btnEntryWrite.TabIndex = 38
        Me.btnEntryWrite.Text = "Write"
        Me.btnEntryWrite.UseVisualStyleBackColor = True
        '
        'txtR16
        '
        Me.txtR16.BackColor = System.Drawing.SystemColors.Control
        Me.txtR16.Location = New System.Drawing.Point(518, 118)
        Me.txtR16.Name = "txtR16"
        Me.txtR16.Size = New System.Drawing.Size(63, 25)
        Me.txtR16.TabIndex = 68
        '
        'txtR15
        '
        Me.txtR15.BackColor = System.Drawing.SystemColors.Control
        Me.txtR15.Location = New System.Drawing.Point(449, 118)
        Me.txtR15.Name = "txtR15"
        Me.txtR15.Size = New System.Drawing.Size(64, 25)
        Me.txtR15.TabIndex = 67
        '
        'txtR14
        '
        Me.txtR14.BackColor = System.Drawing.SystemColors.Control
        Me.txtR14.Location = New System.Drawing.Point(381, 117)
        Me.txtR14.Name = "txtR14"
        Me.txtR14.Size = New System.Drawing.Size(62, 25)
        Me.txtR14.TabIndex = 66
        '
        'txtR13
        '
        Me.txtR13.BackColor = System.Drawing.SystemColors.Control
        Me.txtR13.Location = New System.Drawing.Point(308, 117)
        Me.txtR13.Name = "txtR13"
        Me.txtR13.Size = New System.Drawing.Size(68, 25)
        Me.txtR13.TabIndex = 65
        '
        'txtR12
        '
        Me.txtR12.BackColor = System.Drawing.SystemColors.Control
        Me.txtR12.Location = New System.Drawing.Point(238, 117)
        Me.txtR12.Name = "txtR12"
        Me.txtR12.Size = New System.Drawing.Size(64, 25)
        Me.txtR12.TabIndex = 64
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(236, 26)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(99, 15)
        Me.label1.TabIndex = 40
        Me.label1.Text = "Interrupt Count:"
        '
        'txtR11
        '
        Me.txtR11.BackColor = System.Drawing.SystemColors.Control
        Me.txtR11.Location = New System.Drawing.Point(167, 118)
        Me.txtR11.Name = "txtR11"
        Me.txtR11.Size = New System.Drawing.Size(65, 25)
        Me.txtR11.TabIndex = 63
        '
        'txtR10
        '
        Me.txtR10.BackColor = System.Drawing.SystemColors.Control
        Me.txtR10.Location = New System.Drawing.Point(94, 118)
        Me.txtR10.Name = "txtR10"
        Me.txtR10.Size = New System.Drawing.Size(66, 25)
        Me.txtR10.TabIndex = 62
        '
        'txtR9
        '
        Me.txtR9.BackColor = System.Drawing.SystemColors.Control
        Me.txtR9.Location = New System.Drawing.Point(22, 117)
        Me.txtR9.Name = "txtR9"
        Me.txtR9.Size = New System.Drawing.Size(63, 25)
        Me.txtR9.TabIndex = 61
        '
        'txtR8
        '
        Me.txtR8.BackColor = System.Drawing.SystemColors.Control
        Me.txtR8.Location = New System.Drawing.Point(518, 87)
        Me.txtR8.Name = "txtR8"
        Me.txtR8.Size = New System.Drawing.Size(63, 25)
        Me.txtR8.TabIndex = 60
        '
        'txtR7
        '
        Me.txtR7.BackColor = System.Drawing.SystemColors.Control
        Me.txtR7.Location = New System.Drawing.Point(449, 87)
        Me.txtR7.Name = "txtR7"
        Me.txtR7.Size = New System.Drawing.Size(64, 25)
        Me.txtR7.TabIndex = 59
        '
        'btnRead
        '
        Me.btnRead.Location = New System.Drawing.Point(108, 76)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(88, 25)
        Me.btnRead.TabIndex = 37
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'txtR6
        '
        Me.txtR6.BackColor = System.Drawing.SystemColors.Control
        Me.txtR6.Location = New System.Drawing.Point(381, 87)
        Me.txtR6.Name = "txtR6"
        Me.txtR6.Size = New System.Drawing.Size(62, 25)
        Me.txtR6.TabIndex = 58
        '
        'txtWrite32
        '
        Me.txtWrite32.Location = New System.Drawing.Point(14, 24)
        Me.txtWrite32.Name = "txtWrite32"
        Me.txtWrite32.Size = New System.Drawing.Size(171, 25)
        Me.txtWrite32.TabIndex = 36
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.btnEntryRead)
        Me.groupBox3.Controls.Add(Me.btnEntryWrite)
        Me.groupBox3.Controls.Add(Me.txtR16)
        Me.groupBox3.Controls.Add(Me.txtR15)
        Me.groupBox3.Controls.Add(Me.txtR14)
        Me.groupBox3.Controls.Add(Me.txtR13)
        Me.groupBox3.Controls.Add(Me.txtR12)
        Me.groupBox3.Controls.Add(Me.txtR11)
        Me.groupBox3.Controls.Add(Me.txtR10)
        Me.groupBox3.Controls.Add(Me.txtR9)
        Me.groupBox3.Controls.Add(Me.txtR8)
        Me.groupBox3.Controls.Add(Me.txtR7)
        Me.groupBox3.Controls.Add(Me.txtR6)
        Me.groupBox3.Controls.Add(Me.txtR5)
        Me.groupBox3.Controls.Add(Me.txtR4)
        Me.groupBox3.Controls.Add(Me.txtR3)
        Me.groupBox3.Controls.Add(Me.txtR2)
        Me.groupBox3.Controls.Add(Me.txtR1)
        Me.groupBox3.Controls.Add(Me.txtW16)
        Me.groupBox3.Controls.Add(Me.txtW15)
        Me.groupBox3.Controls.Add(Me.txtW14)
        Me.groupBox3.Controls.Add(Me.txtW13)
        Me.groupBox3.Controls.Add(Me.txtW12)
        Me.groupBox3.Controls.Add(Me.txtW11)
        Me.groupBox3.Controls.Add(Me.txtW10)
        Me.groupBox3.Controls.Add(Me.txtW9)
        Me.groupBox3.Controls.Add(Me.txtW8)
        Me.groupBox3.Controls.Add(Me.txtW7)
        Me.groupBox3.Controls.Add(Me.txtW6)
        Me.groupBox3.Controls.Add(Me.txtW5)
        Me.groupBox3.Controls.Add(Me.txtW4)
        Me.groupBox3.Controls.Add(Me.txtW3)
        Me.groupBox3.Controls.Add(Me.txtW2)
        Me.groupBox3.Controls.Add(Me.txtW1)
        Me.groupBox3.Location = New System.Drawing.Point(30, 248)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(699, 157)
        Me.groupBox3.TabIndex = 77
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Entry Access (16 WORD)"
        '
        'txtR5
        '
        Me.txtR5.BackColor = System.Drawing.SystemColors.Control
        Me.txtR5.Location = New System.Drawing.Point(308, 87)
        Me.txtR5.Name = "txtR5"
        Me.txtR5.Size = New System.Drawing.Size(69, 25)
        Me.txtR5.TabIndex = 57
        '
        'txtR4
        '
        Me.txtR4.BackColor = System.Drawing.SystemColors.Control
        Me.txtR4.Location = New System.Drawing.Point(238, 87)
        Me.txtR4.Name = "txtR4"
        Me.txtR4.Size = New System.Drawing.Size(64, 25)
        Me.txtR4.TabIndex = 56
        '
        'txtR3
        '
        Me.txtR3.BackColor = System.Drawing.SystemColors.Control
        Me.txtR3.Location = New System.Drawing.Point(167, 87)
        Me.txtR3.Name = "txtR3"
        Me.txtR3.Size = New System.Drawing.Size(65, 25)
        Me.txtR3.TabIndex = 55
        '
        'txtR2
        '
        Me.txtR2.BackColor = System.Drawing.SystemColors.Control
        Me.txtR2.Location = New System.Drawing.Point(95, 87)
        Me.txtR2.Name = "txtR2"
        Me.txtR2.Size = New System.Drawing.Size(66, 25)
        Me.txtR2.TabIndex = 54
        '
        'txtR1
        '
        Me.txtR1.BackColor = System.Drawing.SystemColors.Control
        Me.txtR1.Location = New System.Drawing.Point(22, 87)
        Me.txtR1.Name = "txtR1"
        Me.txtR1.Size = New System.Drawing.Size(63, 25)
        Me.txtR1.TabIndex = 38
        '
        'txtW16
        '
        Me.txtW16.Location = New System.Drawing.Point(518, 56)
        Me.txtW16.Name = "txtW16"
        Me.txtW16.Size = New System.Drawing.Size(63, 25)
        Me.txtW16.TabIndex = 53
        '
        'txtW15
        '
        Me.txtW15.Location = New System.Drawing.Point(447, 55)
        Me.txtW15.Name = "txtW15"
        Me.txtW15.Size = New System.Drawing.Size(65, 25)
        Me.txtW15.TabIndex = 52
        '
        'txtW14
        '
        Me.txtW14.Location = New System.Drawing.Point(382, 56)
        Me.txtW14.Name = "txtW14"
        Me.txtW14.Size = New System.Drawing.Size(61, 25)
        Me.txtW14.TabIndex = 51
        '
        'txtW13
        '
        Me.txtW13.Location = New System.Drawing.Point(308, 56)
        Me.txtW13.Name = "txtW13"
        Me.txtW13.Size = New System.Drawing.Size(68, 25)
        Me.txtW13.TabIndex = 50
        '
        'txtW12
        '
        Me.txtW12.Location = New System.Drawing.Point(238, 55)
        Me.txtW12.Name = "txtW12"
        Me.txtW12.Size = New System.Drawing.Size(64, 25)
        Me.txtW12.TabIndex = 49
        '
        'txtW11
        '
        Me.txtW11.Location = New System.Drawing.Point(167, 56)
        Me.txtW11.Name = "txtW11"
        Me.txtW11.Size = New System.Drawing.Size(65, 25)
        Me.txtW11.TabIndex = 48
        '
        'txtW10
        '
        Me.txtW10.Location = New System.Drawing.Point(95, 56)
        Me.txtW10.Name = "txtW10"
        Me.txtW10.Size = New System.Drawing.Size(66, 25)
        Me.txtW10.TabIndex = 47
        '
        'txtW9
        '
        Me.txtW9.Location = New System.Drawing.Point(22, 55)
        Me.txtW9.Name = "txtW9"
        Me.txtW9.Size = New System.Drawing.Size(63, 25)
        Me.txtW9.TabIndex = 46
        '
        'txtW8
        '
        Me.txtW8.Location = New System.Drawing.Point(518, 24)
        Me.txtW8.Name = "txtW8"
        Me.txtW8.Size = New System.Drawing.Size(63, 25)
        Me.txtW8.TabIndex = 45
        '
        'txtW7
        '
        Me.txtW7.Location = New System.Drawing.Point(447, 24)
        Me.txtW7.Name = "txtW7"
        Me.txtW7.Size = New System.Drawing.Size(65, 25)
        Me.txtW7.TabIndex = 44
        '
        'txtW6
        '
        Me.txtW6.Location = New System.Drawing.Point(381, 24)
        Me.txtW6.Name = "txtW6"
        Me.txtW6.Size = New System.Drawing.Size(62, 25)
        Me.txtW6.TabIndex = 43
        '
        'txtW5
        '
        Me.txtW5.Location = New System.Drawing.Point(308, 24)
        Me.txtW5.Name = "txtW5"
        Me.txtW5.Size = New System.Drawing.Size(68, 25)
        Me.txtW5.TabIndex = 42
        '
        'txtW4
        '
        Me.txtW4.Location = New System.Drawing.Point(238, 24)
        Me.txtW4.Name = "txtW4"
        Me.txtW4.Size = New System.Drawing.Size(64, 25)
        Me.txtW4.TabIndex = 41
        '
        'txtW3
        '
        Me.txtW3.Location = New System.Drawing.Point(167, 24)
        Me.txtW3.Name = "txtW3"
        Me.txtW3.Size = New System.Drawing.Size(65, 25)
        Me.txtW3.TabIndex = 40
        '
        'txtW2
        '
        Me.txtW2.Location = New System.Drawing.Point(95, 24)
        Me.txtW2.Name = "txtW2"
        Me.txtW2.Size = New System.Drawing.Size(66, 25)
        Me.txtW2.TabIndex = 39
        '
        'txtW1
        '
        Me.txtW1.Location = New System.Drawing.Point(22, 24)
        Me.txtW1.Name = "txtW1"
        Me.txtW1.Size = New System.Drawing.Size(63, 25)
        Me.txtW1.TabIndex = 38
        '
        'btnWrite
        '
        Me.btnWrite.Location = New System.Drawing.Point(108, 24)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(88, 25)
        Me.btnWrite.TabIndex = 36
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = True
        '
        'txtRead32
        '
        Me.txtRead32.BackColor = System.Drawing.SystemColors.Control
        Me.txtRead32.Location = New System.Drawing.Point(14, 76)
        Me.txtRead32.Name = "txtRead32"
        Me.txtRead32.Size = New System.Drawing.Size(171, 25)
        Me.txtRead32.TabIndex = 36
        '
        'txtRead16
        '
        Me.txtRead16.BackColor = System.Drawing.SystemColors.Control
        Me.txtRead16.Location = New System.Drawing.Point(14, 76)
        Me.txtRead16.Name = "txtRead16"
        Me.txtRead16.Size = New System.Drawing.Size(88, 25)
        Me.txtRead16.TabIndex = 36
        '
        'btnWriteU32
        '
        Me.btnWriteU32.Location = New System.Drawing.Point(229, 24)
        Me.btnWriteU32.Name = "btnWriteU32"
        Me.btnWriteU32.Size = New System.Drawing.Size(88, 25)
        Me.btnWriteU32.TabIndex = 36
        Me.btnWriteU32.Text = "Write"
        Me.btnWriteU32.UseVisualStyleBackColor = True
        '
        'btnReadU32
        '
        Me.btnReadU32.Location = New System.Drawing.Point(229, 74)
        Me.btnReadU32.Name = "btnReadU32"
        Me.btnReadU32.Size = New System.Drawing.Size(88, 25)
        Me.btnReadU32.TabIndex = 37
        Me.btnReadU32.Text = "Read"
        Me.btnReadU32.UseVisualStyleBackColor = True
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.btnReadU32)
        Me.groupBox2.Controls.Add(Me.btnWriteU32)
        Me.groupBox2.Controls.Add(Me.txtRead32)
        Me.groupBox2.Controls.Add(Me.txtWrite32)
        Me.groupBox2.Location = New System.Drawing.Point(272, 119)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(330, 115)
        Me.groupBox2.TabIndex = 76
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "DWORD Access"
        '
        'txtWrite16
        '
        Me.txtWrite16.Location = New System.Drawing.Point(14, 24)
        Me.txtWrite16.Name = "txtWrite16"
        Me.txtWrite16.Size = New System.Drawing.Size(88, 25)
        Me.txtWrite16.TabIndex = 36
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.btnRead)
        Me.groupBox1.Controls.Add(Me.btnWrite)
        Me.groupBox1.Controls.Add(Me.txtRead16)
        Me.groupBox1.Controls.Add(Me.txtWrite16)
        Me.groupBox1.Location = New System.Drawing.Point(31, 119)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(202, 115)
        Me.groupBox1.TabIndex = 75
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "WORD Access"
        '
        'txtDA5
        '
        Me.txtDA5.Location = New System.Drawing.Point(564, 533)
        Me.txtDA5.Name = "txtDA5"
        Me.txtDA5.Size = New System.Drawing.Size(67, 25)
        Me.txtDA5.TabIndex = 74
        '
        'txtDA4
        '
        Me.txtDA4.Location = New System.Drawing.Point(475, 533)
        Me.txtDA4.Name = "txtDA4"
        Me.txtDA4.Size = New System.Drawing.Size(67, 25)
        Me.txtDA4.TabIndex = 73
        '
        'txtDA3
        '
        Me.txtDA3.Location = New System.Drawing.Point(383, 533)
        Me.txtDA3.Name = "txtDA3"
        Me.txtDA3.Size = New System.Drawing.Size(67, 25)
        Me.txtDA3.TabIndex = 72
        '
        'txtDA2
        '
        Me.txtDA2.Location = New System.Drawing.Point(294, 533)
        Me.txtDA2.Name = "txtDA2"
        Me.txtDA2.Size = New System.Drawing.Size(67, 25)
        Me.txtDA2.TabIndex = 71
        '
        'txtDA1
        '
        Me.txtDA1.Location = New System.Drawing.Point(206, 533)
        Me.txtDA1.Name = "txtDA1"
        Me.txtDA1.Size = New System.Drawing.Size(67, 25)
        Me.txtDA1.TabIndex = 70
        '
        'txtDA0
        '
        Me.txtDA0.Location = New System.Drawing.Point(119, 533)
        Me.txtDA0.Name = "txtDA0"
        Me.txtDA0.Size = New System.Drawing.Size(67, 25)
        Me.txtDA0.TabIndex = 69
        '
        'label9
        '
        Me.label9.AutoSize = True
        Me.label9.Location = New System.Drawing.Point(28, 536)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(31, 15)
        Me.label9.TabIndex = 68
        Me.label9.Text = "DA:"
        '
        'btnexecmd
        '
        Me.btnexecmd.Location = New System.Drawing.Point(531, 55)
        Me.btnexecmd.Name = "btnexecmd"
        Me.btnexecmd.Size = New System.Drawing.Size(90, 36)
        Me.btnexecmd.TabIndex = 67
        Me.btnexecmd.Text = "Exec CMD"
        Me.btnexecmd.UseVisualStyleBackColor = True
        '
        'txtcmdcode
        '
        Me.txtcmdcode.Location = New System.Drawing.Point(534, 23)
        Me.txtcmdcode.Name = "txtcmdcode"
        Me.txtcmdcode.Size = New System.Drawing.Size(88, 25)
        Me.txtcmdcode.TabIndex = 66
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.Location = New System.Drawing.Point(455, 26)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(73, 15)
        Me.label8.TabIndex = 65
        Me.label8.Text = "CMD code:"
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(164, 88)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(88, 25)
        Me.txtOffset.TabIndex = 64
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.Location = New System.Drawing.Point(258, 91)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(97, 15)
        Me.label7.TabIndex = 63
        Me.label7.Text = "(0x000~0x7FF)"
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Location = New System.Drawing.Point(24, 94)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(134, 15)
        Me.label6.TabIndex = 62
        Me.label6.Text = "DPRAM Offset (hex):"
        '
        'txtEP5
        '
        Me.txtEP5.BackColor = System.Drawing.SystemColors.Control
        Me.txtEP5.Location = New System.Drawing.Point(565, 472)
        Me.txtEP5.Name = "txtEP5"
        Me.txtEP5.Size = New System.Drawing.Size(67, 25)
        Me.txtEP5.TabIndex = 61
        '
        'txtEP4
        '
        Me.txtEP4.BackColor = System.Drawing.SystemColors.Control
        Me.txtEP4.Location = New System.Drawing.Point(476, 472)
        Me.txtEP4.Name = "txtEP4"
        Me.txtEP4.Size = New System.Drawing.Size(67, 25)
        Me.txtEP4.TabIndex = 60
        '
        'txtEP3
        '
        Me.txtEP3.BackColor = System.Drawing.SystemColors.Control
        Me.txtEP3.Location = New System.Drawing.Point(384, 472)
        Me.txtEP3.Name = "txtEP3"
        Me.txtEP3.Size = New System.Drawing.Size(67, 25)
        Me.txtEP3.TabIndex = 59
        '
        'txtEP2
        '
        Me.txtEP2.BackColor = System.Drawing.SystemColors.Control
        Me.txtEP2.Location = New System.Drawing.Point(295, 472)
        Me.txtEP2.Name = "txtEP2"
        Me.txtEP2.Size = New System.Drawing.Size(67, 25)
        Me.txtEP2.TabIndex = 58
        '
        'txtEP1
        '
        Me.txtEP1.BackColor = System.Drawing.SystemColors.Control
        Me.txtEP1.Location = New System.Drawing.Point(208, 472)
        Me.txtEP1.Name = "txtEP1"
        Me.txtEP1.Size = New System.Drawing.Size(67, 25)
        Me.txtEP1.TabIndex = 57
        '
        'txtEP0
        '
        Me.txtEP0.BackColor = System.Drawing.SystemColors.Control
        Me.txtEP0.Location = New System.Drawing.Point(120, 472)
        Me.txtEP0.Name = "txtEP0"
        Me.txtEP0.Size = New System.Drawing.Size(67, 25)
        Me.txtEP0.TabIndex = 56
        '
        'txtLP5
        '
        Me.txtLP5.BackColor = System.Drawing.SystemColors.Control
        Me.txtLP5.Location = New System.Drawing.Point(566, 432)
        Me.txtLP5.Name = "txtLP5"
        Me.txtLP5.Size = New System.Drawing.Size(67, 25)
        Me.txtLP5.TabIndex = 55
        '
        'txtLP4
        '
        Me.txtLP4.BackColor = System.Drawing.SystemColors.Control
        Me.txtLP4.Location = New System.Drawing.Point(477, 432)
        Me.txtLP4.Name = "txtLP4"
        Me.txtLP4.Size = New System.Drawing.Size(67, 25)
        Me.txtLP4.TabIndex = 54
        '
        'txtLP3
        '
        Me.txtLP3.BackColor = System.Drawing.SystemColors.Control
        Me.txtLP3.Location = New System.Drawing.Point(385, 432)
        Me.txtLP3.Name = "txtLP3"
        Me.txtLP3.Size = New System.Drawing.Size(67, 25)
        Me.txtLP3.TabIndex = 53
        '
        'txtLP2
        '
        Me.txtLP2.BackColor = System.Drawing.SystemColors.Control
        Me.txtLP2.Location = New System.Drawing.Point(296, 432)
        Me.txtLP2.Name = "txtLP2"
        Me.txtLP2.Size = New System.Drawing.Size(67, 25)
        Me.txtLP2.TabIndex = 52
        '
        'txtLP1
        '
        Me.txtLP1.BackColor = System.Drawing.SystemColors.Control
        Me.txtLP1.Location = New System.Drawing.Point(209, 432)
        Me.txtLP1.Name = "txtLP1"
        Me.txtLP1.Size = New System.Drawing.Size(67, 25)
        Me.txtLP1.TabIndex = 51
        '
        'txtLP0
        '
        Me.txtLP0.BackColor = System.Drawing.SystemColors.Control
        Me.txtLP0.Location = New System.Drawing.Point(121, 432)
        Me.txtLP0.Name = "txtLP0"
        Me.txtLP0.Size = New System.Drawing.Size(67, 25)
        Me.txtLP0.TabIndex = 50
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(28, 472)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(28, 15)
        Me.label5.TabIndex = 49
        Me.label5.Text = "EP:"
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(28, 435)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(28, 15)
        Me.label4.TabIndex = 48
        Me.label4.Text = "LP:"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(236, 58)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(119, 15)
        Me.label3.TabIndex = 47
        Me.label3.Text = "DPRAM INT code:"
        '
        'txtIntCode
        '
        Me.txtIntCode.BackColor = System.Drawing.SystemColors.Control
        Me.txtIntCode.Location = New System.Drawing.Point(356, 55)
        Me.txtIntCode.Name = "txtIntCode"
        Me.txtIntCode.Size = New System.Drawing.Size(67, 25)
        Me.txtIntCode.TabIndex = 46
        '
        'txtIntCount
        '
        Me.txtIntCount.BackColor = System.Drawing.SystemColors.Control
        Me.txtIntCount.Location = New System.Drawing.Point(356, 23)
        Me.txtIntCount.Name = "txtIntCount"
        Me.txtIntCount.Size = New System.Drawing.Size(67, 25)
        Me.txtIntCount.TabIndex = 45
        '
        'txtpldversion
        '
        Me.txtpldversion.BackColor = System.Drawing.SystemColors.Control
        Me.txtpldversion.Location = New System.Drawing.Point(139, 23)
        Me.txtpldversion.Name = "txtpldversion"
        Me.txtpldversion.Size = New System.Drawing.Size(67, 25)
        Me.txtpldversion.TabIndex = 44
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(24, 26)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(86, 15)
        Me.label2.TabIndex = 43
        Me.label2.Text = "PLD Version:"
        '
        'txtdipswitch
        '
        Me.txtdipswitch.BackColor = System.Drawing.SystemColors.Control
        Me.txtdipswitch.Location = New System.Drawing.Point(139, 54)
        Me.txtdipswitch.Name = "txtdipswitch"
        Me.txtdipswitch.Size = New System.Drawing.Size(67, 25)
        Me.txtdipswitch.TabIndex = 42
        '
        'btngetdip
        '
        Me.btngetdip.Location = New System.Drawing.Point(27, 49)
        Me.btngetdip.Name = "btngetdip"
        Me.btngetdip.Size = New System.Drawing.Size(106, 31)
        Me.btngetdip.TabIndex = 41
        Me.btngetdip.Text = "Get Dip-Switch"
        Me.btngetdip.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(753, 581)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.txtDA5)
        Me.Controls.Add(Me.txtDA4)
        Me.Controls.Add(Me.txtDA3)
        Me.Controls.Add(Me.txtDA2)
        Me.Controls.Add(Me.txtDA1)
        Me.Controls.Add(Me.txtDA0)
        Me.Controls.Add(Me.label9)
        Me.Controls.Add(Me.btnexecmd)
        Me.Controls.Add(Me.txtcmdcode)
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.txtOffset)
        Me.Controls.Add(Me.label7)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.txtEP5)
        Me.Controls.Add(Me.txtEP4)
        Me.Controls.Add(Me.txtEP3)
        Me.Controls.Add(Me.txtEP2)
        Me.Controls.Add(Me.txtEP1)
        Me.Controls.Add(Me.txtEP0)
        Me.Controls.Add(Me.txtLP5)
        Me.Controls.Add(Me.txtLP4)
        Me.Controls.Add(Me.txtLP3)
        Me.Controls.Add(Me.txtLP2)
        Me.Controls.Add(Me.txtLP1)
        Me.Controls.Add(Me.txtLP0)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.txtIntCode)
        Me.Controls.Add(Me.txtIntCount)
        Me.Controls.Add(Me.txtpldversion)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.txtdipswitch)
        Me.Controls.Add(Me.btngetdip)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnEntryRead As System.Windows.Forms.Button
    Private WithEvents btnEntryWrite As System.Windows.Forms.Button
    Private WithEvents txtR16 As System.Windows.Forms.TextBox
    Private WithEvents txtR15 As System.Windows.Forms.TextBox
    Private WithEvents txtR14 As System.Windows.Forms.TextBox
    Private WithEvents txtR13 As System.Windows.Forms.TextBox
    Private WithEvents txtR12 As System.Windows.Forms.TextBox
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents txtR11 As System.Windows.Forms.TextBox
    Private WithEvents txtR10 As System.Windows.Forms.TextBox
    Private WithEvents txtR9 As System.Windows.Forms.TextBox
    Private WithEvents txtR8 As System.Windows.Forms.TextBox
    Private WithEvents txtR7 As System.Windows.Forms.TextBox
    Private WithEvents btnRead As System.Windows.Forms.Button
    Private WithEvents txtR6 As System.Windows.Forms.TextBox
    Private WithEvents txtWrite32 As System.Windows.Forms.TextBox
    Private WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents txtR5 As System.Windows.Forms.TextBox
    Private WithEvents txtR4 As System.Windows.Forms.TextBox
    Private WithEvents txtR3 As System.Windows.Forms.TextBox
    Private WithEvents txtR2 As System.Windows.Forms.TextBox
    Private WithEvents txtR1 As System.Windows.Forms.TextBox
    Private WithEvents txtW16 As System.Windows.Forms.TextBox
    Private WithEvents txtW15 As System.Windows.Forms.TextBox
    Private WithEvents txtW14 As System.Windows.Forms.TextBox
    Private WithEvents txtW13 As System.Windows.Forms.TextBox
    Private WithEvents txtW12 As System.Windows.Forms.TextBox
    Private WithEvents txtW11 As System.Windows.Forms.TextBox
    Private WithEvents txtW10 As System.Windows.Forms.TextBox
    Private WithEvents txtW9 As System.Windows.Forms.TextBox
    Private WithEvents txtW8 As System.Windows.Forms.TextBox
    Private WithEvents txtW7 As System.Windows.Forms.TextBox
    Private WithEvents txtW6 As System.Windows.Forms.TextBox
    Private WithEvents txtW5 As System.Windows.Forms.TextBox
    Private WithEvents txtW4 As System.Windows.Forms.TextBox
    Private WithEvents txtW3 As System.Windows.Forms.TextBox
    Private WithEvents txtW2 As System.Windows.Forms.TextBox
    Private WithEvents txtW1 As System.Windows.Forms.TextBox
    Private WithEvents btnWrite As System.Windows.Forms.Button
    Private WithEvents txtRead32 As System.Windows.Forms.TextBox
    Private WithEvents txtRead16 As System.Windows.Forms.TextBox
    Private WithEvents btnWriteU32 As System.Windows.Forms.Button
    Private WithEvents btnReadU32 As System.Windows.Forms.Button
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents txtWrite16 As System.Windows.Forms.TextBox
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents txtDA5 As System.Windows.Forms.TextBox
    Private WithEvents txtDA4 As System.Windows.Forms.TextBox
    Private WithEvents txtDA3 As System.Windows.Forms.TextBox
    Private WithEvents txtDA2 As System.Windows.Forms.TextBox
    Private WithEvents txtDA1 As System.Windows.Forms.TextBox
    Private WithEvents txtDA0 As System.Windows.Forms.TextBox
    Private WithEvents label9 As System.Windows.Forms.Label
    Private WithEvents btnexecmd As System.Windows.Forms.Button
    Private WithEvents txtcmdcode As System.Windows.Forms.TextBox
    Private WithEvents label8 As System.Windows.Forms.Label
    Private WithEvents txtOffset As System.Windows.Forms.TextBox
    Private WithEvents label7 As System.Windows.Forms.Label
    Private WithEvents label6 As System.Windows.Forms.Label
    Private WithEvents txtEP5 As System.Windows.Forms.TextBox
    Private WithEvents txtEP4 As System.Windows.Forms.TextBox
    Private WithEvents txtEP3 As System.Windows.Forms.TextBox
    Private WithEvents txtEP2 As System.Windows.Forms.TextBox
    Private WithEvents txtEP1 As System.Windows.Forms.TextBox
    Private WithEvents txtEP0 As System.Windows.Forms.TextBox
    Private WithEvents txtLP5 As System.Windows.Forms.TextBox
    Private WithEvents txtLP4 As System.Windows.Forms.TextBox
    Private WithEvents txtLP3 As System.Windows.Forms.TextBox
    Private WithEvents txtLP2 As System.Windows.Forms.TextBox
    Private WithEvents txtLP1 As System.Windows.Forms.TextBox
    Private WithEvents txtLP0 As System.Windows.Forms.TextBox
    Private WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents txtIntCode As System.Windows.Forms.TextBox
    Private WithEvents txtIntCount As System.Windows.Forms.TextBox
    Private WithEvents txtpldversion As System.Windows.Forms.TextBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents txtdipswitch As System.Windows.Forms.TextBox
    Private WithEvents btngetdip As System.Windows.Forms.Button

End Class
