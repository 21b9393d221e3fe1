/*
 * Runs a Windows Forms test panel for a card driven through the PMDK library. On load it opens the
 * first card ID that succeeds and gets the card's interrupt event. It shows the CPLD version,
 * starts a worker thread that waits on that event, and then turns the interrupt on. Closing the
 * form undoes these steps in reverse: interrupt off, worker ended, card closed. The button
 * handlers parse hex text to read or write single DPRAM words, dwords and 16-word blocks, or to
 * post a command word, optionally after six DAC floats. The worker and the handlers share hcard,
 * phEvent and m_stop, and the worker sends its textbox updates to the UI thread with BeginInvoke.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Runtime.InteropServices;   //Add for DLL-IMPORT
using System.Threading;                 //Add for Thread
using PMDKDOTNET;

namespace Sample03
{
    /// <summary>
    /// The UI handlers and the PMDK_Run worker thread share the card handle, event handle and stop
    /// flag held here, and every hardware call goes through the static PMDK class.
    /// </summary>
    public class Form1 : Form
    {
		/* PMDK Error Code */
        public const int PMDK_ERROR_SUCCESS                 	= (0);
        /// <summary>
        /// Of these return codes, the shown code compares results only with PMDK_ERROR_SUCCESS, in
        /// the open loop of Form1_Load.
        /// </summary>
        public const int PMDK_ERROR_INVALID_CARD_ID         	= (-1);
		public const int PMDK_ERROR_CLOSE_DEVICE            	= (-2);
		public const int PMDK_ERROR_INVALID_HANDLE          	= (-3);
		public const int PMDK_ERROR_DEV_IO_CONTROL          	= (-4);
		public const int PMDK_ERROR_EVENT_CREATE            	= (-5);
		public const int PMDK_ERROR_INT_EVENT_ATTACH        	= (-6);
		public const int PMDK_ERROR_INT_EVENT_DETACH        	= (-7);
		public const int PMDK_ERROR_INVALID_EVENT_HANDLE    	= (-8);
		public const int PMDK_ERROR_INVALID_DATA_OFFSET     	= (-9);
		public const int PMDK_ERROR_INVALID_DATA_LENGTH     	= (-10);
		public const int PMDK_ERROR_DWORD_CROSS_PAGE        	= (-11);

		/* Message Definition */
		public const int Message_TIMER_UPDATE					= (0x3001);

		/* CPLD General Command */
		public const int CMD_CLEAR_POSITION                 	= (0x2504);
		/// <summary>
		/// Both command codes are written as one word at DPRAM_OFF + 0x4FE by btnexecmd_Click, and
		/// they are also the hex values the command box must hold to match a case there.
		/// </summary>
		public const int CMD_DIRECT_DAC						 	= (0x2505);

		/* DPRAM General Offset */
		public const int DPRAM_OFF 								= (0x300|0x000);
		
		/// <summary>
		/// Win32 wait constants. WaitForSingleObject returns WAIT_OBJECT_0 when the event is
		/// signalled.
		/// </summary>
		public const uint INFINITE                  = 0xFFFFFFFF;
		/// <summary>
		/// Of these results, only WAIT_OBJECT_0 is tested in PMDK_Run, and INFINITE is not passed
		/// anywhere in the shown code.
		/// </summary>
		public const uint WAIT_ABANDONED             = 0x00000080;
		public const uint WAIT_OBJECT_0              = 0x00000000;
		public const uint WAIT_TIMEOUT               = 0x00000102;

		/* Shared Variables */
		IntPtr hcard;
		/// <summary>
		/// Event handle filled by pmdk_int_event_get in Form1_Load and waited on by PMDK_Run with a
		/// 100 ms timeout.
		/// </summary>
		IntPtr phEvent;
		/// <summary>
		/// PMDK_Run keeps looping while this is 0, which is also the starting value of a new byte
		/// field, and Form1_Close sets it to 1.
		/// </summary>
		byte m_stop;
		/// <summary>
		/// Card ID counter for the open loop; after a successful open it holds the ID that opened.
		/// </summary>
		byte i;
		/// <summary>
		/// Holds the result of the last pmdk_open call and is checked once after the loop.
		/// </summary>
		Int16 ret;
		/// <summary>
		/// Created and started only after a card opens, so it stays null when every open fails;
		/// Form1_Close checks for that.
		/// </summary>
		Thread PMDK_Run_Thread;
		/// <summary>
		/// Overlays two 16-bit halves on one 32-bit value. On a little-endian host U16_data1 is the
		/// low word, so data1 = 0x0000 and data2 = 0x0001 give I32_data = 65536, and both at 0xFFFF
		/// give -1.
		/// </summary>
		[StructLayout(LayoutKind.Explicit, Size = 4)]
		private struct _I32_data {
			[FieldOffset(0)]
			public UInt16 U16_data1;
			[FieldOffset(2)]
			public UInt16 U16_data2;
			[FieldOffset(0)]
			public Int32 I32_data;
			[FieldOffset(0)]
			public UInt32 U32_data;
		}

		/// <summary>
		/// Reinterprets the bits of a float as a 32-bit word so the DAC value goes to DPRAM
		/// unchanged. For example, 1.0f gives data32 = 0x3F800000.
		/// </summary>
		[StructLayout(LayoutKind.Explicit,Size=4)]
		private struct _DA
		{
			[FieldOffset(0)]
			public UInt16 data1;
			[FieldOffset(2)]
			public UInt16 data2;
			[FieldOffset(0)]
			public float fdata; 
			[FieldOffset(0)]
			public UInt32 data32; 
		}
        /// <summary>
        /// Container for designer components, disposed in Dispose when it is not null.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        public Form1()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Used by PMDK_Run to block on the event handle returned by pmdk_int_event_get.
        /// </summary>
        [DllImport("kernel32.dll", SetLastError = true)]
        static extern UInt32 WaitForSingleObject(IntPtr hHandle, UInt32 dwMilliseconds);
        protected override void Dispose(bool disposing)
        {
            // Managed components are disposed only when disposing is true; base.Dispose runs in
            // both cases.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.label1 = new System.Windows.Forms.Label();
            this.btngetdip = new System.Windows.Forms.Button();
            this.txtdipswitch = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.txtpldversion = new System.Windows.Forms.TextBox();
            this.txtIntCount = new System.Windows.Forms.TextBox();
            this.txtIntCode = new System.Windows.Forms.TextBox();
            this.label3 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.txtLP0 = new System.Windows.Forms.TextBox();
            this.txtLP1 = new System.Windows.Forms.TextBox();
            this.txtLP2 = new System.Windows.Forms.TextBox();
            this.txtLP3 = new System.Windows.Forms.TextBox();
            this.txtLP4 = new System.Windows.Forms.TextBox();
            this.txtLP5 = new System.Windows.Forms.TextBox();
            this.txtEP0 = new System.Windows.Forms.TextBox();
            this.txtEP1 = new System.Windows.Forms.TextBox();
            this.txtEP2 = new System.Windows.Forms.TextBox();
            this.txtEP3 = new System.Windows.Forms.TextBox();
            this.txtEP4 = new System.Windows.Forms.TextBox();
            this.txtEP5 = new System.Windows.Forms.TextBox();
            this.label6 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.txtOffset = new System.Windows.Forms.TextBox();
            this.label8 = new System.Windows.Forms.Label();
            this.txtcmdcode = new System.Windows.Forms.TextBox();
            this.btnexecmd = new System.Windows.Forms.Button();
            this.label9 = new System.Windows.Forms.Label();
            this.txtDA0 = new System.Windows.Forms.TextBox();
            this.txtDA1 = new System.Windows.Forms.TextBox();
            this.txtDA2 = new System.Windows.Forms.TextBox();
            this.txtDA3 = new System.Windows.Forms.TextBox();
            this.txtDA4 = new System.Windows.Forms.TextBox();
            this.txtDA5 = new System.Windows.Forms.TextBox();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.btnRead = new System.Windows.Forms.Button();
            this.btnWrite = new System.Windows.Forms.Button();
            this.txtRead16 = new System.Windows.Forms.TextBox();
            this.txtWrite16 = new System.Windows.Forms.TextBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.btnReadU32 = new System.Windows.Forms.Button();
            this.btnWriteU32 = new System.Windows.Forms.Button();
            this.txtRead32 = new System.Windows.Forms.TextBox();
            this.txtWrite32 = new System.Windows.Forms.TextBox();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.btnEntryRead = new System.Windows.Forms.Button();
            this.btnEntryWrite = new System.Windows.Forms.Button();
            this.txtR16 = new System.Windows.Forms.TextBox();
            this.txtR15 = new System.Windows.Forms.TextBox();
            this.txtR14 = new System.Windows.Forms.TextBox();
            this.txtR13 = new System.Windows.Forms.TextBox();
            this.txtR12 = new System.Windows.Forms.TextBox();
            this.txtR11 = new System.Windows.Forms.TextBox();
            this.txtR10 = new System.Windows.Forms.TextBox();
            this.txtR9 = new System.Windows.Forms.TextBox();
            this.txtR8 = new System.Windows.Forms.TextBox();
            this.txtR7 = new System.Windows.Forms.TextBox();
            this.txtR6 = new System.Windows.Forms.TextBox();
            this.txtR5 = new System.Windows.Forms.TextBox();
            this.txtR4 = new System.Windows.Forms.TextBox();
            this.txtR3 = new System.Windows.Forms.TextBox();
            this.txtR2 = new System.Windows.Forms.TextBox();
            this.txtR1 = new System.Windows.Forms.TextBox();
            this.txtW16 = new System.Windows.Forms.TextBox();
            this.txtW15 = new System.Windows.Forms.TextBox();
            this.txtW14 = new System.Windows.Forms.TextBox();
            this.txtW13 = new System.Windows.Forms.TextBox();
            this.txtW12 = new System.Windows.Forms.TextBox();
            this.txtW11 = new System.Windows.Forms.TextBox();
            this.txtW10 = new System.Windows.Forms.TextBox();
            this.txtW9 = new System.Windows.Forms.TextBox();
            this.txtW8 = new System.Windows.Forms.TextBox();
            this.txtW7 = new System.Windows.Forms.TextBox();
            this.txtW6 = new System.Windows.Forms.TextBox();
            this.txtW5 = new System.Windows.Forms.TextBox();
            this.txtW4 = new System.Windows.Forms.TextBox();
            this.txtW3 = new System.Windows.Forms.TextBox();
            this.txtW2 = new System.Windows.Forms.TextBox();
            this.txtW1 = new System.Windows.Forms.TextBox();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.SuspendLayout();
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(220, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(99, 15);
            this.label1.TabIndex = 0;
            this.label1.Text = "Interrupt Count:";
            // 
            // btngetdip
            // 
            this.btngetdip.Location = new System.Drawing.Point(11, 32);
            this.btngetdip.Name = "btngetdip";
            this.btngetdip.Size = new System.Drawing.Size(106, 31);
            this.btngetdip.TabIndex = 1;
            this.btngetdip.Text = "Get Dip-Switch";
            this.btngetdip.UseVisualStyleBackColor = true;
            this.btngetdip.Click += new System.EventHandler(this.btngetdip_Click);
            // 
            // txtdipswitch
            // 
            this.txtdipswitch.BackColor = System.Drawing.SystemColors.Control;
            this.txtdipswitch.Location = new System.Drawing.Point(123, 37);
            this.txtdipswitch.Name = "txtdipswitch";
            this.txtdipswitch.Size = new System.Drawing.Size(67, 25);
            this.txtdipswitch.TabIndex = 2;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(8, 9);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(86, 15);
            this.label2.TabIndex = 3;
            this.label2.Text = "PLD Version:";
            // 
            // txtpldversion
            // 
            this.txtpldversion.BackColor = System.Drawing.SystemColors.Control;
            this.txtpldversion.Location = new System.Drawing.Point(123, 6);
            this.txtpldversion.Name = "txtpldversion";
            this.txtpldversion.Size = new System.Drawing.Size(67, 25);
            this.txtpldversion.TabIndex = 4;
            // 
            // txtIntCount
            // 
            this.txtIntCount.BackColor = System.Drawing.SystemColors.Control;
            this.txtIntCount.Location = new System.Drawing.Point(340, 6);
            this.txtIntCount.Name = "txtIntCount";
            this.txtIntCount.Size = new System.Drawing.Size(67, 25);
            this.txtIntCount.TabIndex = 5;
            // 
            // txtIntCode
            // 
            this.txtIntCode.BackColor = System.Drawing.SystemColors.Control;
            this.txtIntCode.Location = new System.Drawing.Point(340, 38);
            this.txtIntCode.Name = "txtIntCode";
            this.txtIntCode.Size = new System.Drawing.Size(67, 25);
            this.txtIntCode.TabIndex = 6;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(220, 41);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(119, 15);
            this.label3.TabIndex = 7;
            this.label3.Text = "DPRAM INT code:";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(12, 418);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(28, 15);
            this.label4.TabIndex = 8;
            this.label4.Text = "LP:";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(12, 455);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(28, 15);
            this.label5.TabIndex = 9;
            this.label5.Text = "EP:";
            // 
            // txtLP0
            // 
            this.txtLP0.BackColor = System.Drawing.SystemColors.Control;
            this.txtLP0.Location = new System.Drawing.Point(105, 415);
            this.txtLP0.Name = "txtLP0";
            this.txtLP0.Size = new System.Drawing.Size(67, 25);
            this.txtLP0.TabIndex = 10;
            // 
            // txtLP1
            // 
            this.txtLP1.BackColor = System.Drawing.SystemColors.Control;
            this.txtLP1.Location = new System.Drawing.Point(193, 415);
            this.txtLP1.Name = "txtLP1";
            this.txtLP1.Size = new System.Drawing.Size(67, 25);
            this.txtLP1.TabIndex = 11;
            // 
            // txtLP2
            // 
            this.txtLP2.BackColor = System.Drawing.SystemColors.Control;
            this.txtLP2.Location = new System.Drawing.Point(280, 415);
            this.txtLP2.Name = "txtLP2";
            this.txtLP2.Size = new System.Drawing.Size(67, 25);
            this.txtLP2.TabIndex = 12;
            // 
            // txtLP3
            // 
            this.txtLP3.BackColor = System.Drawing.SystemColors.Control;
            this.txtLP3.Location = new System.Drawing.Point(369, 415);
            this.txtLP3.Name = "txtLP3";
            this.txtLP3.Size = new System.Drawing.Size(67, 25);
            this.txtLP3.TabIndex = 13;
            // 
            // txtLP4
            // 
            this.txtLP4.BackColor = System.Drawing.SystemColors.Control;
            this.txtLP4.Location = new System.Drawing.Point(461, 415);
            this.txtLP4.Name = "txtLP4";
            this.txtLP4.Size = new System.Drawing.Size(67, 25);
            this.txtLP4.TabIndex = 14;
            // 
            // txtLP5
            // 
            this.txtLP5.BackColor = System.Drawing.SystemColors.Control;
            this.txtLP5.Location = new System.Drawing.Point(550, 415);
            this.txtLP5.Name = "txtLP5";
            this.txtLP5.Size = new System.Drawing.Size(67, 25);
            this.txtLP5.TabIndex = 15;
            // 
            // txtEP0
            // 
            this.txtEP0.BackColor = System.Drawing.SystemColors.Control;
            this.txtEP0.Location = new System.Drawing.Point(104, 455);
            this.txtEP0.Name = "txtEP0";
            this.txtEP0.Size = new System.Drawing.Size(67, 25);
            this.txtEP0.TabIndex = 16;
            // 
            // txtEP1
            // 
            this.txtEP1.BackColor = System.Drawing.SystemColors.Control;
            this.txtEP1.Location = new System.Drawing.Point(192, 455);
            this.txtEP1.Name = "txtEP1";
            this.txtEP1.Size = new System.Drawing.Size(67, 25);
            this.txtEP1.TabIndex = 17;
            // 
            // txtEP2
            // 
            this.txtEP2.BackColor = System.Drawing.SystemColors.Control;
            this.txtEP2.Location = new System.Drawing.Point(279, 455);
            this.txtEP2.Name = "txtEP2";
            this.txtEP2.Size = new System.Drawing.Size(67, 25);
            this.txtEP2.TabIndex = 18;
            // 
            // txtEP3
            // 
            this.txtEP3.BackColor = System.Drawing.SystemColors.Control;
            this.txtEP3.Location = new System.Drawing.Point(368, 455);
            this.txtEP3.Name = "txtEP3";
            this.txtEP3.Size = new System.Drawing.Size(67, 25);
            this.txtEP3.TabIndex = 19;
            // 
            // txtEP4
            // 
            this.txtEP4.BackColor = System.Drawing.SystemColors.Control;
            this.txtEP4.Location = new System.Drawing.Point(460, 455);
            this.txtEP4.Name = "txtEP4";
            this.txtEP4.Size = new System.Drawing.Size(67, 25);
            this.txtEP4.TabIndex = 20;
            // 
            // txtEP5
            // 
            this.txtEP5.BackColor = System.Drawing.SystemColors.Control;
            this.txtEP5.Location = new System.Drawing.Point(549, 455);
            this.txtEP5.Name = "txtEP5";
            this.txtEP5.Size = new System.Drawing.Size(67, 25);
            this.txtEP5.TabIndex = 21;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(8, 77);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(134, 15);
            this.label6.TabIndex = 22;
            this.label6.Text = "DPRAM Offset (hex):";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(242, 74);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(97, 15);
            this.label7.TabIndex = 23;
            this.label7.Text = "(0x000~0x7FF)";
            // 
            // txtOffset
            // 
            this.txtOffset.Location = new System.Drawing.Point(148, 71);
            this.txtOffset.Name = "txtOffset";
            this.txtOffset.Size = new System.Drawing.Size(88, 25);
            this.txtOffset.TabIndex = 24;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(439, 9);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(73, 15);
            this.label8.TabIndex = 25;
            this.label8.Text = "CMD code:";
            // 
            // txtcmdcode
            // 
            this.txtcmdcode.Location = new System.Drawing.Point(518, 6);
            this.txtcmdcode.Name = "txtcmdcode";
            this.txtcmdcode.Size = new System.Drawing.Size(88, 25);
            this.txtcmdcode.TabIndex = 26;
            // 
            // btnexecmd
            // 
            this.btnexecmd.Location = new System.Drawing.Point(515, 38);
            this.btnexecmd.Name = "btnexecmd";
            this.btnexecmd.Size = new System.Drawing.Size(90, 36);
            this.btnexecmd.TabIndex = 27;
            this.btnexecmd.Text = "Exec CMD";
            this.btnexecmd.UseVisualStyleBackColor = true;
            this.btnexecmd.Click += new System.EventHandler(this.btnexecmd_Click);
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(12, 519);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(31, 15);
            this.label9.TabIndex = 28;
            this.label9.Text = "DA:";
            // 
            // txtDA0
            // 
            this.txtDA0.Location = new System.Drawing.Point(103, 516);
            this.txtDA0.Name = "txtDA0";
            this.txtDA0.Size = new System.Drawing.Size(67, 25);
            this.txtDA0.TabIndex = 29;
            // 
            // txtDA1
            // 
            this.txtDA1.Location = new System.Drawing.Point(190, 516);
            this.txtDA1.Name = "txtDA1";
            this.txtDA1.Size = new System.Drawing.Size(67, 25);
            this.txtDA1.TabIndex = 30;
            // 
            // txtDA2
            // 
            this.txtDA2.Location = new System.Drawing.Point(278, 516);
            this.txtDA2.Name = "txtDA2";
            this.txtDA2.Size = new System.Drawing.Size(67, 25);
            this.txtDA2.TabIndex = 31;
            // 
            // txtDA3
            // 
            this.txtDA3.Location = new System.Drawing.Point(367, 516);
            this.txtDA3.Name = "txtDA3";
            this.txtDA3.Size = new System.Drawing.Size(67, 25);
            this.txtDA3.TabIndex = 32;
            // 
            // txtDA4
            // 
            this.txtDA4.Location = new System.Drawing.Point(459, 516);
            this.txtDA4.Name = "txtDA4";
            this.txtDA4.Size = new System.Drawing.Size(67, 25);
            this.txtDA4.TabIndex = 33;
            // 
            // txtDA5
            // 
            this.txtDA5.Location = new System.Drawing.Point(548, 516);
            this.txtDA5.Name = "txtDA5";
            this.txtDA5.Size = new System.Drawing.Size(67, 25);
            this.txtDA5.TabIndex = 34;
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.btnRead);
            this.groupBox1.Controls.Add(this.btnWrite);
            this.groupBox1.Controls.Add(this.txtRead16);
            this.groupBox1.Controls.Add(this.txtWrite16);
            this.groupBox1.Location = new System.Drawing.Point(15, 102);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(202, 115);
            this.groupBox1.TabIndex = 35;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "WORD Access";
            // 
            // btnRead
            // 
            this.btnRead.Location = new System.Drawing.Point(108, 76);
            this.btnRead.Name = "btnRead";
            this.btnRead.Size = new System.Drawing.Size(88, 25);
            this.btnRead.TabIndex = 37;
            this.btnRead.Text = "Read";
            this.btnRead.UseVisualStyleBackColor = true;
            this.btnRead.Click += new System.EventHandler(this.btnRead_Click);
            // 
            // btnWrite
            // 
            this.btnWrite.Location = new System.Drawing.Point(108, 24);
            this.btnWrite.Name = "btnWrite";
            this.btnWrite.Size = new System.Drawing.Size(88, 25);
            this.btnWrite.TabIndex = 36;
            this.btnWrite.Text = "Write";
            this.btnWrite.UseVisualStyleBackColor = true;
            this.btnWrite.Click += new System.EventHandler(this.btnWrite_Click);
            // 
            // txtRead16
            // 
            this.txtRead16.BackColor = System.Drawing.SystemColors.Control;
            this.txtRead16.Location = new System.Drawing.Point(14, 76);
            this.txtRead16.Name = "txtRead16";
            this.txtRead16.Size = new System.Drawing.Size(88, 25);
            this.txtRead16.TabIndex = 36;
            // 
            // txtWrite16
            // 
            this.txtWrite16.Location = new System.Drawing.Point(14, 24);
            this.txtWrite16.Name = "txtWrite16";
            this.txtWrite16.Size = new System.Drawing.Size(88, 25);
            this.txtWrite16.TabIndex = 36;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.btnReadU32);
            this.groupBox2.Controls.Add(this.btnWriteU32);
            this.groupBox2.Controls.Add(this.txtRead32);
            this.groupBox2.Controls.Add(this.txtWrite32);
            this.groupBox2.Location = new System.Drawing.Point(256, 102);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(330, 115);
            this.groupBox2.TabIndex = 38;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "DWORD Access";
            // 
            // btnReadU32
            // 
            this.btnReadU32.Location = new System.Drawing.Point(229, 74);
            this.btnReadU32.Name = "btnReadU32";
            this.btnReadU32.Size = new System.Drawing.Size(88, 25);
            this.btnReadU32.TabIndex = 37;
            this.btnReadU32.Text = "Read";
            this.btnReadU32.UseVisualStyleBackColor = true;
            this.btnReadU32.Click += new System.EventHandler(this.btnReadU32_Click);
            // 
            // btnWriteU32
            // 
            this.btnWriteU32.Location = new System.Drawing.Point(229, 24);
            this.btnWriteU32.Name = "btnWriteU32";
            this.btnWriteU32.Size = new System.Drawing.Size(88, 25);
            this.btnWriteU32.TabIndex = 36;
            this.btnWriteU32.Text = "Write";
            this.btnWriteU32.UseVisualStyleBackColor = true;
            this.btnWriteU32.Click += new System.EventHandler(this.btnWriteU32_Click);
            // 
            // txtRead32
            // 
            this.txtRead32.BackColor = System.Drawing.SystemColors.Control;
            this.txtRead32.Location = new System.Drawing.Point(14, 76);
            this.txtRead32.Name = "txtRead32";
            this.txtRead32.Size = new System.Drawing.Size(171, 25);
            this.txtRead32.TabIndex = 36;
            // 
            // txtWrite32
            // 
            this.txtWrite32.Location = new System.Drawing.Point(14, 24);
            this.txtWrite32.Name = "txtWrite32";
            this.txtWrite32.Size = new System.Drawing.Size(171, 25);
            this.txtWrite32.TabIndex = 36;
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.btnEntryRead);
            this.groupBox3.Controls.Add(this.btnEntryWrite);
            this.groupBox3.Controls.Add(this.txtR16);
            this.groupBox3.Controls.Add(this.txtR15);
            this.groupBox3.Controls.Add(this.txtR14);
            this.groupBox3.Controls.Add(this.txtR13);
            this.groupBox3.Controls.Add(this.txtR12);
            this.groupBox3.Controls.Add(this.txtR11);
            this.groupBox3.Controls.Add(this.txtR10);
            this.groupBox3.Controls.Add(this.txtR9);
            this.groupBox3.Controls.Add(this.txtR8);
            this.groupBox3.Controls.Add(this.txtR7);
            this.groupBox3.Controls.Add(this.txtR6);
            this.groupBox3.Controls.Add(this.txtR5);
            this.groupBox3.Controls.Add(this.txtR4);
            this.groupBox3.Controls.Add(this.txtR3);
            this.groupBox3.Controls.Add(this.txtR2);
            this.groupBox3.Controls.Add(this.txtR1);
            this.groupBox3.Controls.Add(this.txtW16);
            this.groupBox3.Controls.Add(this.txtW15);
            this.groupBox3.Controls.Add(this.txtW14);
            this.groupBox3.Controls.Add(this.txtW13);
            this.groupBox3.Controls.Add(this.txtW12);
            this.groupBox3.Controls.Add(this.txtW11);
            this.groupBox3.Controls.Add(this.txtW10);
            this.groupBox3.Controls.Add(this.txtW9);
            this.groupBox3.Controls.Add(this.txtW8);
            this.groupBox3.Controls.Add(this.txtW7);
            this.groupBox3.Controls.Add(this.txtW6);
            this.groupBox3.Controls.Add(this.txtW5);
            this.groupBox3.Controls.Add(this.txtW4);
            this.groupBox3.Controls.Add(this.txtW3);
            this.groupBox3.Controls.Add(this.txtW2);
            this.groupBox3.Controls.Add(this.txtW1);
            this.groupBox3.Location = new System.Drawing.Point(14, 231);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(699, 157);
            this.groupBox3.TabIndex = 39;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Entry Access (16 WORD)";
            // 
            // btnEntryRead
            // 
            this.btnEntryRead.Location = new System.Drawing.Point(601, 101);
            this.btnEntryRead.Name = "btnEntryRead";
            this.btnEntryRead.Size = new System.Drawing.Size(88, 25);
            this.btnEntryRead.TabIndex = 38;
            this.btnEntryRead.Text = "Read";
            this.btnEntryRead.UseVisualStyleBackColor = true;
            this.btnEntryRead.Click += new System.EventHandler(this.btnEntryRead_Click);
            // 
            // btnEntryWrite
            // 
            this.btnEntryWrite.Location = new System.Drawing.Point(601, 39);
            this.btnEntryWrite.Name = "btnEntryWrite";
            this.btnEntryWrite.Size = new System.Drawing.Size(88, 25);
            this.btnEntryWrite.TabIndex = 38;
            this.btnEntryWrite.Text = "Write";
            this.btnEntryWrite.UseVisualStyleBackColor = true;
            this.btnEntryWrite.Click += new System.EventHandler(this.btnEntryWrite_Click);
            // 
            // txtR16
            // 
            this.txtR16.BackColor = System.Drawing.SystemColors.Control;
            this.txtR16.Location = new System.Drawing.Point(518, 118);
            this.txtR16.Name = "txtR16";
            this.txtR16.Size = new System.Drawing.Size(63, 25);
            this.txtR16.TabIndex = 68;
            // 
            // txtR15
            // 
            this.txtR15.BackColor = System.Drawing.SystemColors.Control;
            this.txtR15.Location = new System.Drawing.Point(449, 118);
            this.txtR15.Name = "txtR15";
            this.txtR15.Size = new System.Drawing.Size(64, 25);
            this.txtR15.TabIndex = 67;
            // 
            // txtR14
            // 
            this.txtR14.BackColor = System.Drawing.SystemColors.Control;
            this.txtR14.Location = new System.Drawing.Point(381, 117);
            this.txtR14.Name = "txtR14";
            this.txtR14.Size = new System.Drawing.Size(62, 25);
            this.txtR14.TabIndex = 66;
            // 
            // txtR13
            // 
            this.txtR13.BackColor = System.Drawing.SystemColors.Control;
            this.txtR13.Location = new System.Drawing.Point(308, 117);
            this.txtR13.Name = "txtR13";
            this.txtR13.Size = new System.Drawing.Size(68, 25);
            this.txtR13.TabIndex = 65;
            // 
            // txtR12
            // 
            this.txtR12.BackColor = System.Drawing.SystemColors.Control;
            this.txtR12.Location = new System.Drawing.Point(238, 117);
            this.txtR12.Name = "txtR12";
            this.txtR12.Size = new System.Drawing.Size(64, 25);
            this.txtR12.TabIndex = 64;
            // 
            // txtR11
            // 
            this.txtR11.BackColor = System.Drawing.SystemColors.Control;
            this.txtR11.Location = new System.Drawing.Point(167, 118);
            this.txtR11.Name = "txtR11";
            this.txtR11.Size = new System.Drawing.Size(65, 25);
            this.txtR11.TabIndex = 63;
            // 
            // txtR10
            // 
            this.txtR10.BackColor = System.Drawing.SystemColors.Control;
            this.txtR10.Location = new System.Drawing.Point(94, 118);
            this.txtR10.Name = "txtR10";
            this.txtR10.Size = new System.Drawing.Size(66, 25);
            this.txtR10.TabIndex = 62;
            // 
            // txtR9
            // 
            this.txtR9.BackColor = System.Drawing.SystemColors.Control;
            this.txtR9.Location = new System.Drawing.Point(22, 117);
            this.txtR9.Name = "txtR9";
            this.txtR9.Size = new System.Drawing.Size(63, 25);
            this.txtR9.TabIndex = 61;
            // 
            // txtR8
            // 
            this.txtR8.BackColor = System.Drawing.SystemColors.Control;
            this.txtR8.Location = new System.Drawing.Point(518, 87);
            this.txtR8.Name = "txtR8";
            this.txtR8.Size = new System.Drawing.Size(63, 25);
            this.txtR8.TabIndex = 60;
            // 
            // txtR7
            // 
            this.txtR7.BackColor = System.Drawing.SystemColors.Control;
            this.txtR7.Location = new System.Drawing.Point(449, 87);
            this.txtR7.Name = "txtR7";
            this.txtR7.Size = new System.Drawing.Size(64, 25);
            this.txtR7.TabIndex = 59;
            // 
            // txtR6
            // 
            this.txtR6.BackColor = System.Drawing.SystemColors.Control;
            this.txtR6.Location = new System.Drawing.Point(381, 87);
            this.txtR6.Name = "txtR6";
            this.txtR6.Size = new System.Drawing.Size(62, 25);
            this.txtR6.TabIndex = 58;
            // 
            // txtR5
            // 
            this.txtR5.BackColor = System.Drawing.SystemColors.Control;
            this.txtR5.Location = new System.Drawing.Point(308, 87);
            this.txtR5.Name = "txtR5";
            this.txtR5.Size = new System.Drawing.Size(69, 25);
            this.txtR5.TabIndex = 57;
            // 
            // txtR4
            // 
            this.txtR4.BackColor = System.Drawing.SystemColors.Control;
            this.txtR4.Location = new System.Drawing.Point(238, 87);
            this.txtR4.Name = "txtR4";
            this.txtR4.Size = new System.Drawing.Size(64, 25);
            this.txtR4.TabIndex = 56;
            // 
            // txtR3
            // 
            this.txtR3.BackColor = System.Drawing.SystemColors.Control;
            this.txtR3.Location = new System.Drawing.Point(167, 87);
            this.txtR3.Name = "txtR3";
            this.txtR3.Size = new System.Drawing.Size(65, 25);
            this.txtR3.TabIndex = 55;
            // 
            // txtR2
            // 
            this.txtR2.BackColor = System.Drawing.SystemColors.Control;
            this.txtR2.Location = new System.Drawing.Point(95, 87);
            this.txtR2.Name = "txtR2";
            this.txtR2.Size = new System.Drawing.Size(66, 25);
            this.txtR2.TabIndex = 54;
            // 
            // txtR1
            // 
            this.txtR1.BackColor = System.Drawing.SystemColors.Control;
            this.txtR1.Location = new System.Drawing.Point(22, 87);
            this.txtR1.Name = "txtR1";
            this.txtR1.Size = new System.Drawing.Size(63, 25);
            this.txtR1.TabIndex = 38;
            // 
            // txtW16
            // 
            this.txtW16.Location = new System.Drawing.Point(518, 56);
            this.txtW16.Name = "txtW16";
            this.txtW16.Size = new System.Drawing.Size(63, 25);
            this.txtW16.TabIndex = 53;
            // 
            // txtW15
            // 
            this.txtW15.Location = new System.Drawing.Point(447, 55);
            this.txtW15.Name = "txtW15";
            this.txtW15.Size = new System.Drawing.Size(65, 25);
            this.txtW15.TabIndex = 52;
            // 
            // txtW14
            // 
            this.txtW14.Location = new System.Drawing.Point(382, 56);
            this.txtW14.Name = "txtW14";
            this.txtW14.Size = new System.Drawing.Size(61, 25);
            this.txtW14.TabIndex = 51;
            // 
            // txtW13
            // 
            this.txtW13.Location = new System.Drawing.Point(308, 56);
            this.txtW13.Name = "txtW13";
            this.txtW13.Size = new System.Drawing.Size(68, 25);
            this.txtW13.TabIndex = 50;
            // 
            // txtW12
            // 
            this.txtW12.Location = new System.Drawing.Point(238, 55);
            this.txtW12.Name = "txtW12";
            this.txtW12.Size = new System.Drawing.Size(64, 25);
            this.txtW12.TabIndex = 49;
            // 
            // txtW11
            // 
            this.txtW11.Location = new System.Drawing.Point(167, 56);
            this.txtW11.Name = "txtW11";
            this.txtW11.Size = new System.Drawing.Size(65, 25);
            this.txtW11.TabIndex = 48;
            // 
            // txtW10
            // 
            this.txtW10.Location = new System.Drawing.Point(95, 56);
            this.txtW10.Name = "txtW10";
            this.txtW10.Size = new System.Drawing.Size(66, 25);
            this.txtW10.TabIndex = 47;
            // 
            // txtW9
            // 
            this.txtW9.Location = new System.Drawing.Point(22, 55);
            this.txtW9.Name = "txtW9";
            this.txtW9.Size = new System.Drawing.Size(63, 25);
            this.txtW9.TabIndex = 46;
            // 
            // txtW8
            // 
            this.txtW8.Location = new System.Drawing.Point(518, 24);
            this.txtW8.Name = "txtW8";
            this.txtW8.Size = new System.Drawing.Size(63, 25);
            this.txtW8.TabIndex = 45;
            // 
            // txtW7
            // 
            this.txtW7.Location = new System.Drawing.Point(447, 24);
            this.txtW7.Name = "txtW7";
            this.txtW7.Size = new System.Drawing.Size(65, 25);
            this.txtW7.TabIndex = 44;
            // 
            // txtW6
            // 
            this.txtW6.Location = new System.Drawing.Point(381, 24);
            this.txtW6.Name = "txtW6";
            this.txtW6.Size = new System.Drawing.Size(62, 25);
            this.txtW6.TabIndex = 43;
            // 
            // txtW5
            // 
            this.txtW5.Location = new System.Drawing.Point(308, 24);
            this.txtW5.Name = "txtW5";
            this.txtW5.Size = new System.Drawing.Size(68, 25);
            this.txtW5.TabIndex = 42;
            // 
            // txtW4
            // 
            this.txtW4.Location = new System.Drawing.Point(238, 24);
            this.txtW4.Name = "txtW4";
            this.txtW4.Size = new System.Drawing.Size(64, 25);
            this.txtW4.TabIndex = 41;
            // 
            // txtW3
            // 
            this.txtW3.Location = new System.Drawing.Point(167, 24);
            this.txtW3.Name = "txtW3";
            this.txtW3.Size = new System.Drawing.Size(65, 25);
            this.txtW3.TabIndex = 40;
            // 
            // txtW2
            // 
            this.txtW2.Location = new System.Drawing.Point(95, 24);
            this.txtW2.Name = "txtW2";
            this.txtW2.Size = new System.Drawing.Size(66, 25);
            this.txtW2.TabIndex = 39;
            // 
            // txtW1
            // 
            this.txtW1.Location = new System.Drawing.Point(22, 24);
            this.txtW1.Name = "txtW1";
            this.txtW1.Size = new System.Drawing.Size(63, 25);
            this.txtW1.TabIndex = 38;
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(8F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(715, 564);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.txtDA5);
            this.Controls.Add(this.txtDA4);
            this.Controls.Add(this.txtDA3);
            this.Controls.Add(this.txtDA2);
            this.Controls.Add(this.txtDA1);
            this.Controls.Add(this.txtDA0);
            this.Controls.Add(this.label9);
            this.Controls.Add(this.btnexecmd);
            this.Controls.Add(this.txtcmdcode);
            this.Controls.Add(this.label8);
            this.Controls.Add(this.txtOffset);
            this.Controls.Add(this.label7);
            this.Controls.Add(this.label6);
            this.Controls.Add(this.txtEP5);
            this.Controls.Add(this.txtEP4);
            this.Controls.Add(this.txtEP3);
            this.Controls.Add(this.txtEP2);
            this.Controls.Add(this.txtEP1);
            this.Controls.Add(this.txtEP0);
            this.Controls.Add(this.txtLP5);
            this.Controls.Add(this.txtLP4);
            this.Controls.Add(this.txtLP3);
            this.Controls.Add(this.txtLP2);
            this.Controls.Add(this.txtLP1);
            this.Controls.Add(this.txtLP0);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.txtIntCode);
            this.Controls.Add(this.txtIntCount);
            this.Controls.Add(this.txtpldversion);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.txtdipswitch);
            this.Controls.Add(this.btngetdip);
            this.Controls.Add(this.label1);
            this.Name = "Form1";
            this.Text = "Sample03";
            this.Load += new System.EventHandler(this.Form1_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Form1_Close);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button btngetdip;
        private System.Windows.Forms.TextBox txtdipswitch;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox txtpldversion;
        private System.Windows.Forms.TextBox txtIntCount;
        private System.Windows.Forms.TextBox txtIntCode;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.TextBox txtLP0;
        private System.Windows.Forms.TextBox txtLP1;
        private System.Windows.Forms.TextBox txtLP2;
        private System.Windows.Forms.TextBox txtLP3;
        private System.Windows.Forms.TextBox txtLP4;
        private System.Windows.Forms.TextBox txtLP5;
        private System.Windows.Forms.TextBox txtEP0;
        private System.Windows.Forms.TextBox txtEP1;
        private System.Windows.Forms.TextBox txtEP2;
        private System.Windows.Forms.TextBox txtEP3;
        private System.Windows.Forms.TextBox txtEP4;
        private System.Windows.Forms.TextBox txtEP5;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.TextBox txtOffset;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.TextBox txtcmdcode;
        private System.Windows.Forms.Button btnexecmd;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.TextBox txtDA0;
        private System.Windows.Forms.TextBox txtDA1;
        private System.Windows.Forms.TextBox txtDA2;
        private System.Windows.Forms.TextBox txtDA3;
        private System.Windows.Forms.TextBox txtDA4;
        private System.Windows.Forms.TextBox txtDA5;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.TextBox txtRead16;
        private System.Windows.Forms.TextBox txtWrite16;
        private System.Windows.Forms.Button btnRead;
        private System.Windows.Forms.Button btnWrite;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.Button btnReadU32;
        private System.Windows.Forms.Button btnWriteU32;
        private System.Windows.Forms.TextBox txtRead32;
        private System.Windows.Forms.TextBox txtWrite32;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.TextBox txtR3;
        private System.Windows.Forms.TextBox txtR2;
        private System.Windows.Forms.TextBox txtR1;
        private System.Windows.Forms.TextBox txtW16;
        private System.Windows.Forms.TextBox txtW15;
        private System.Windows.Forms.TextBox txtW14;
        private System.Windows.Forms.TextBox txtW13;
        private System.Windows.Forms.TextBox txtW12;
        private System.Windows.Forms.TextBox txtW11;
        private System.Windows.Forms.TextBox txtW10;
        private System.Windows.Forms.TextBox txtW9;
        private System.Windows.Forms.TextBox txtW8;
        private System.Windows.Forms.TextBox txtW7;
        private System.Windows.Forms.TextBox txtW6;
        private System.Windows.Forms.TextBox txtW5;
        private System.Windows.Forms.TextBox txtW4;
        private System.Windows.Forms.TextBox txtW3;
        private System.Windows.Forms.TextBox txtW2;
        private System.Windows.Forms.TextBox txtW1;
        private System.Windows.Forms.Button btnEntryRead;
        private System.Windows.Forms.Button btnEntryWrite;
        private System.Windows.Forms.TextBox txtR16;
        private System.Windows.Forms.TextBox txtR15;
        private System.Windows.Forms.TextBox txtR14;
        private System.Windows.Forms.TextBox txtR13;
        private System.Windows.Forms.TextBox txtR12;
        private System.Windows.Forms.TextBox txtR11;
        private System.Windows.Forms.TextBox txtR10;
        private System.Windows.Forms.TextBox txtR9;
        private System.Windows.Forms.TextBox txtR8;
        private System.Windows.Forms.TextBox txtR7;
        private System.Windows.Forms.TextBox txtR6;
        private System.Windows.Forms.TextBox txtR5;
        private System.Windows.Forms.TextBox txtR4;

		/// <summary>
		/// Value -1 that the handlers compare hcard with before calling the card, and that
		/// Form1_Close stores after pmdk_close.
		/// </summary>
		public IntPtr INVALID_HANDLE_VALUE = new System.IntPtr(-1);
		/// <summary>
		/// DAC values parsed from the DA boxes on each Exec CMD click; Form1_Load starts them at
		/// 0.0 and shows them in the boxes.
		/// </summary>
		float m_DA0;
		float m_DA1;
		float m_DA2;
		float m_DA3;
		float m_DA4;
		float m_DA5;
        /// <summary>
        /// Shows the card's DIP-switch value in decimal, for example 5 for a switch value of
        /// 0x0005.
        /// </summary>
        private void btngetdip_Click(object sender, EventArgs e)
        {
           UInt16 sw = 0;
           if (this.hcard != INVALID_HANDLE_VALUE) {
				PMDK.pmdk_dip_switch_get(hcard, out sw);
				txtdipswitch.Text = sw.ToString();
           }
        }

        private void Form1_Load(object sender, EventArgs e)
        {
			/* Add for Cross-thread calls */
			Control.CheckForIllegalCrossThreadCalls = false;
			// Defaults shown at load: offset "0x000", command "0x2504", word "0x5A5A", dword
			// "0x5A5A5A5A"; each is in a form the hex parsers in the handlers accept as-is.
			uint offset = 0x000;
			uint cmdcode = CMD_CLEAR_POSITION;
			uint write16 = 0x5A5A;
			uint write32 = 0x5A5A5A5A;
			// The array starts zeroed, so all sixteen write boxes start as "0x0000".
			uint [] dpram16 = new uint [16];
			m_DA0 = 0.0f;
			m_DA1 = 0.0f;
			m_DA2 = 0.0f;
			m_DA3 = 0.0f;
			m_DA4 = 0.0f;
			m_DA5 = 0.0f;
			txtDA0.Text = m_DA0.ToString();
			txtDA1.Text = m_DA1.ToString();
			txtDA2.Text = m_DA2.ToString();
			txtDA3.Text = m_DA3.ToString();
			txtDA4.Text = m_DA4.ToString();
			txtDA5.Text = m_DA5.ToString();
			txtOffset.Text = string.Format("0x{0:X3}", offset);
			txtcmdcode.Text = string.Format("0x{0:X4}", cmdcode);
			txtWrite16.Text = string.Format("0x{0:X4}", write16);
			txtWrite32.Text = string.Format("0x{0:X8}", write32);
			txtW1.Text = string.Format("0x{0:X4}", dpram16[0]);
			txtW2.Text = string.Format("0x{0:X4}", dpram16[1]);
			txtW3.Text = string.Format("0x{0:X4}", dpram16[2]);
			txtW4.Text = string.Format("0x{0:X4}", dpram16[3]);
			txtW5.Text = string.Format("0x{0:X4}", dpram16[4]);
			txtW6.Text = string.Format("0x{0:X4}", dpram16[5]);
			txtW7.Text = string.Format("0x{0:X4}", dpram16[6]);
			txtW8.Text = string.Format("0x{0:X4}", dpram16[7]);
			txtW9.Text = string.Format("0x{0:X4}", dpram16[8]);
			txtW10.Text = string.Format("0x{0:X4}", dpram16[9]);
			txtW11.Text = string.Format("0x{0:X4}", dpram16[10]);
			txtW12.Text = string.Format("0x{0:X4}", dpram16[11]);
			txtW13.Text = string.Format("0x{0:X4}", dpram16[12]);
			txtW14.Text = string.Format("0x{0:X4}", dpram16[13]);
			txtW15.Text = string.Format("0x{0:X4}", dpram16[14]);
			txtW16.Text = string.Format("0x{0:X4}", dpram16[15]);

			// Tries card IDs 0..15 and keeps the first that opens. If none opens, ret holds the
			// error from ID 15.
			for( i=0; i<16; ++i)
			{
				// pmdk_open writes hcard on every attempt, and the loop stops at the first ID that
				// returns success.
				if( ( ret = PMDK.pmdk_open( i, out hcard ) ) == PMDK_ERROR_SUCCESS )
				{
					break;
				}
			}
			if (ret != PMDK_ERROR_SUCCESS)
				MessageBox.Show( "pmdk_open() failed! Please check CardID.");
			else
			{
				// The event handle must be in phEvent before the worker starts, because PMDK_Run
				// waits on it straight away.
				PMDK.pmdk_int_event_get(hcard, out phEvent);
				/* Get PLD version */
				UInt16 PLDVersion;
				PMDK.pmdk_cpld_version_read(hcard, out PLDVersion);
				// The low nibble is the minor number and the remaining bits are the major number,
				// so 0x23 shows "2.3" and 0x123 shows "18.3".
				txtpldversion.Text = string.Format("{0}.{1}", PLDVersion >> 4, PLDVersion & 0x0F);

				// Create a new thread for running PMDK_Run method.
				PMDK_Run_Thread = new Thread(new ThreadStart(PMDK_Run));
				// Starting here lets the worker be in its wait loop before the interrupt is turned
				// on below.
				PMDK_Run_Thread.Start();
				m_stop = 0;

				if (PMDK_Run_Thread != null)
				{
					// Turns on the interrupt only after the worker thread is waiting on the event.
					// Form1_Close writes 0x00 to the same CPLD offset 0x16 to stop it.
					PMDK.pmdk_cpld_offset_write(hcard, 0x16, 0x81);
				}
			}
        }
		/// <summary>
		/// Worker loop for the card interrupt event. It updates the count and code boxes on each
		/// event and reads positions on timer updates.
		/// </summary>
		public void PMDK_Run()
		{
			// Interrupt code from pmdk_int_code_get; it is signed 16-bit, so the X4 format shows
			// its raw 16 bits.
			Int16 data16;
			int i = 0;
			string IntCode = null, IntCount = null;

			// The flag is read once per pass, so after Form1_Close sets it the loop ends within
			// about one 100 ms wait.
			while (m_stop == 0)
			{
				// Waits at most 100 ms, so m_stop is checked even when no event arrives.
				UInt32 ret = WaitForSingleObject(phEvent, 100);

				// A timeout or any other result skips this pass and the loop waits again.
				if (ret == WAIT_OBJECT_0)
				{
					// The interrupt code is read once per signalled event, both for display and to
					// choose the action below.
					PMDK.pmdk_int_code_get(hcard, out data16);

					// This counts events seen by this thread. It starts at 0 each time the thread
					// starts and is separate from the byte field of the same name.
					i = i + 1;
					// The delegate captures these variables, not their values, so if it runs after
					// a later pass has already changed them, it shows the later text.
					IntCount = i.ToString();
					IntCode = string.Format("0x{0:X4}", data16);
					// The boxes belong to the UI thread, so they are written there.
					BeginInvoke((MethodInvoker)delegate {
						txtIntCount.Text = IntCount;
						txtIntCode.Text = IntCode;
					});
					// Every signalled event updates the count and code, but only
					// Message_TIMER_UPDATE refreshes the LP/EP boxes.
					switch (data16)
					{
						case Message_TIMER_UPDATE:
							// Runs on the worker thread; the DPRAM reads finish here and only the
							// textbox writes go to the UI thread.
							LpEp_From_Dpram();
							break;
					}
				}
			}
		}

		/// <summary>
		/// Reads the EP and LP values for six axes from the DPRAM block at 0x300 and shows them in
		/// the LP/EP boxes.
		/// </summary>
		private void LpEp_From_Dpram()
		{
			uint i;
			int[] EP = new int[6];
			int[] LP = new int[6];
			// One union is reused for every axis; each EP read fills all four bytes, and each LP
			// read fills both halves before I32_data is taken.
			_I32_data data32 = new _I32_data();

			for(i=0; i<6; i++)
			{
				// EP for axis i is one 32-bit read at 0x300 + 4*i. Reading it through U32_data and
				// then I32_data keeps the sign, so 0xFFFFFFFF shows as -1.
				PMDK.pmdk_dpram_offset_read_U32( hcard, DPRAM_OFF + (4*i), out data32.U32_data );  
				// For example, axis 2 gives one dword read at 0x300 + 8 = 0x308.
				EP[i] = data32.I32_data;
				// LP is read as two 16-bit words into the low and high halves of the same union,
				// so for axis i the words sit at 0x320+4i and 0x322+4i. For axis 5 that is 0x334
				// and 0x336.
				PMDK.pmdk_dpram_offset_read( hcard, DPRAM_OFF + 0x20 + (4*i), out data32.U16_data1 );
				PMDK.pmdk_dpram_offset_read( hcard, DPRAM_OFF + 0x22 + (4*i), out data32.U16_data2 );
				LP[i] = data32.I32_data;  
			}

			// The LP and EP arrays are new on each call, so a later call cannot change the values
			// this delegate shows.
			BeginInvoke((MethodInvoker)delegate {
				txtLP0.Text = LP[0].ToString();
				txtLP1.Text = LP[1].ToString();
				txtLP2.Text = LP[2].ToString();
				txtLP3.Text = LP[3].ToString();
				txtLP4.Text = LP[4].ToString();
				txtLP5.Text = LP[5].ToString();

				txtEP0.Text = EP[0].ToString();
				txtEP1.Text = EP[1].ToString();
				txtEP2.Text = EP[2].ToString();
				txtEP3.Text = EP[3].ToString();
				txtEP4.Text = EP[4].ToString();
				txtEP5.Text = EP[5].ToString();
			});
		}
		/// <summary>
		/// Stops in this order: interrupt off, stop flag set, worker thread ended, card closed.
		/// </summary>
		private void Form1_Close(object sender, FormClosedEventArgs e)
		{

			/* Stop the interrupt */
			PMDK.pmdk_cpld_offset_write(hcard, 0x16, 0x00);
			// Lets the worker loop end after its current wait returns.
			m_stop = 1;
			// Cancel A Thread
			if (PMDK_Run_Thread != null)
			{
				// Join after Abort makes sure the thread has ended before the card is closed, so
				// it no longer reads through the handle or posts textbox writes.
				PMDK_Run_Thread.Abort();
				PMDK_Run_Thread.Join();
				PMDK_Run_Thread = null;
			}
			if ( hcard != INVALID_HANDLE_VALUE ) 
		    {	
				/* Close Board */
				PMDK.pmdk_close(hcard);
				// Storing the sentinel makes later handle checks skip the card.
				hcard = INVALID_HANDLE_VALUE;
		    }

		}

        /// <summary>
        /// Sends CMD_CLEAR_POSITION or CMD_DIRECT_DAC through DPRAM, based on the hex code in the
        /// command box.
        /// </summary>
        private void btnexecmd_Click(object sender, EventArgs e)
        {
			uint i;
			// The six unions start zeroed, and they are filled only for CMD_DIRECT_DAC.
			_DA[] da = new _DA[6];
			// All six DA boxes are parsed before the switch. Non-numeric text throws
			// FormatException, even for CMD_CLEAR_POSITION, and then nothing is written.
			m_DA0 = Convert.ToSingle(txtDA0.Text);
			m_DA1 = Convert.ToSingle(txtDA1.Text);
			m_DA2 = Convert.ToSingle(txtDA2.Text);
			m_DA3 = Convert.ToSingle(txtDA3.Text);
			m_DA4 = Convert.ToSingle(txtDA4.Text);
			m_DA5 = Convert.ToSingle(txtDA5.Text);
			// The command text is parsed as hex; Convert accepts an optional "0x" prefix. A code
			// other than the two known ones writes nothing.
			switch(Convert.ToUInt32(txtcmdcode.Text,16))
			{
				case CMD_CLEAR_POSITION:
					// Clear position writes only the command word; the DAC area at 0x380 is left
					// unchanged.
					PMDK.pmdk_dpram_offset_write(hcard, DPRAM_OFF + 0x4FE, CMD_CLEAR_POSITION);
					break;
				case CMD_DIRECT_DAC:
					// Storing each float in fdata puts its IEEE bits in data32, which is the value
					// written below.
					da[0].fdata = m_DA0;
					da[1].fdata = m_DA1;
					da[2].fdata = m_DA2;
					da[3].fdata = m_DA3;
					da[4].fdata = m_DA4;
					da[5].fdata = m_DA5;
					for(i=0; i<6; i++)
					{
						// DAC value i goes to 0x380 + 4*i, so the six values fill 0x380..0x397.
						PMDK.pmdk_dpram_offset_write_U32(hcard, DPRAM_OFF + 0x80 +4*i, da[i].data32);
					}
					// The command word goes to DPRAM_OFF + 0x4FE = 0x7FE, the last even offset in
					// the 0x000~0x7FF range. It is written after the six DAC values, so they are
					// already in DPRAM when the command appears.
					PMDK.pmdk_dpram_offset_write(hcard, DPRAM_OFF+0x4FE, CMD_DIRECT_DAC);
					break;
			}

        }

        /// <summary>
        /// Writes one 16-bit word from the write box to the offset typed in the offset box.
        /// </summary>
        private void btnWrite_Click(object sender, EventArgs e)
        {
			uint ofs;
			UInt16 w16;
			// The offset is parsed as hex. Text that is not hex throws FormatException and nothing
			// is written.
			ofs = Convert.ToUInt32(txtOffset.Text,16);
			// Odd byte offsets are rejected, e.g. 0x101. Any even offset passes, including 0x7FE.
			if ((ofs & 0x1) != 0)
				MessageBox.Show("Only the even offset is valid.");
			else if (hcard != INVALID_HANDLE_VALUE)
			{
				// A value above 0xFFFF throws OverflowException before the write.
				w16 = Convert.ToUInt16(txtWrite16.Text,16);
				PMDK.pmdk_dpram_offset_write(hcard, ofs, w16);
			}
        }

        /// <summary>
        /// Reads one 16-bit word from the typed offset, using the same hex parse and odd-offset
        /// check as the write, and shows it as 0x plus four hex digits.
        /// </summary>
        private void btnRead_Click(object sender, EventArgs e)
        {
			uint ofs;
			UInt16 r16;
			ofs = Convert.ToUInt32(txtOffset.Text,16);
			if ((ofs & 0x1) != 0)
				MessageBox.Show("Only the even offset is valid.");
			else if (hcard != INVALID_HANDLE_VALUE)
			{
				// r16 is filled by the out parameter and shown only when the offset is even and
				// the handle is set.
				PMDK.pmdk_dpram_offset_read(hcard, ofs, out r16);
				txtRead16.Text = string.Format("0x{0:X4}", r16);
			}
        }

        /// <summary>
        /// Writes one 32-bit value from the dword box to the typed offset.
        /// </summary>
        private void btnWriteU32_Click(object sender, EventArgs e)
        {
			uint ofs;
			uint w32;
			ofs = Convert.ToUInt32(txtOffset.Text,16);
			// Only evenness is checked here, so 0x002 is accepted for a 32-bit access just like
			// 0x004.
			if ((ofs & 0x1) != 0)
				MessageBox.Show("Only the even offset is valid.");
			else if (hcard != INVALID_HANDLE_VALUE)
			{
				// Text above 0xFFFFFFFF or text that is not hex throws, and then nothing is
				// written.
				w32 = Convert.ToUInt32(txtWrite32.Text,16);
				PMDK.pmdk_dpram_offset_write_U32(hcard, ofs, w32);
			}
        }

        /// <summary>
        /// Reads a 32-bit value from the typed offset and shows it with eight hex digits, for
        /// example 0x00012345.
        /// </summary>
        private void btnReadU32_Click(object sender, EventArgs e)
        {
			uint ofs;
			uint r32;
			ofs = Convert.ToUInt32(txtOffset.Text,16);
			if ((ofs & 0x1) != 0)
				MessageBox.Show("Only the even offset is valid.");
			else if (hcard != INVALID_HANDLE_VALUE)
			{
				PMDK.pmdk_dpram_offset_read_U32(hcard, ofs, out r32);
				txtRead32.Text = string.Format("0x{0:X8}", r32);
			}
        }

        /// <summary>
        /// Writes the sixteen W boxes as one block of words starting at the typed offset, with W1
        /// going to the first word.
        /// </summary>
        private void btnEntryWrite_Click(object sender, EventArgs e)
        {
			UInt16[] entry_write16 = new UInt16[16];
			uint ofs;
			ofs = Convert.ToUInt32(txtOffset.Text,16);
			// Requires a multiple of 0x20 bytes, which is 16 words. So 0x020 and 0x040 pass, while
			// 0x010 is rejected.
			if ((ofs & 0x1F) != 0)
				MessageBox.Show("Only the quad offset is valid.");
			else if( hcard != INVALID_HANDLE_VALUE )
			{
				// Each box is parsed as a 16-bit hex value. The first bad box throws, and then
				// nothing from the block is written.
				entry_write16[0] = Convert.ToUInt16(txtW1.Text,16);
				entry_write16[1] = Convert.ToUInt16(txtW2.Text,16);
				entry_write16[2] = Convert.ToUInt16(txtW3.Text,16);
				entry_write16[3] = Convert.ToUInt16(txtW4.Text,16);
				entry_write16[4] = Convert.ToUInt16(txtW5.Text,16);
				entry_write16[5] = Convert.ToUInt16(txtW6.Text,16);
				entry_write16[6] = Convert.ToUInt16(txtW7.Text,16);
				entry_write16[7] = Convert.ToUInt16(txtW8.Text,16);
				entry_write16[8] = Convert.ToUInt16(txtW9.Text,16);
				entry_write16[9] = Convert.ToUInt16(txtW10.Text,16);
				entry_write16[10] = Convert.ToUInt16(txtW11.Text,16);
				entry_write16[11] = Convert.ToUInt16(txtW12.Text,16);
				entry_write16[12] = Convert.ToUInt16(txtW13.Text,16);
				entry_write16[13] = Convert.ToUInt16(txtW14.Text,16);
				entry_write16[14] = Convert.ToUInt16(txtW15.Text,16);
				entry_write16[15] = Convert.ToUInt16(txtW16.Text,16);
				// The count is 16 words, so a block at 0x020 covers byte offsets 0x020 to 0x03F.
				PMDK.pmdk_dpram_entry_write(hcard, ofs, 16, entry_write16);

			}
        }

        /// <summary>
        /// Reads a 16-word block from the typed offset into the R boxes, using the same 0x20
        /// alignment rule as the block write.
        /// </summary>
        private void btnEntryRead_Click(object sender, EventArgs e)
        {
			UInt16[] entry_read16 = new UInt16[16];
			uint ofs;
			ofs = Convert.ToUInt32(txtOffset.Text,16);
			if ((ofs & 0x1F) != 0)
				MessageBox.Show("Only the quad offset is valid.");
			else if( hcard != INVALID_HANDLE_VALUE )
			{
				// Reads 16 words starting at ofs. Box R1 shows the word at ofs and R16 the word at
				// ofs + 0x1E.
				PMDK.pmdk_dpram_entry_read(hcard, ofs, 16, entry_read16);
				txtR1.Text = string.Format("0x{0:X4}", entry_read16[0]);
				txtR2.Text = string.Format("0x{0:X4}", entry_read16[1]);
				txtR3.Text = string.Format("0x{0:X4}", entry_read16[2]);
				txtR4.Text = string.Format("0x{0:X4}", entry_read16[3]);
				txtR5.Text = string.Format("0x{0:X4}", entry_read16[4]);
				txtR6.Text = string.Format("0x{0:X4}", entry_read16[5]);
				txtR7.Text = string.Format("0x{0:X4}", entry_read16[6]);
				txtR8.Text = string.Format("0x{0:X4}", entry_read16[7]);
				txtR9.Text = string.Format("0x{0:X4}", entry_read16[8]);
				txtR10.Text = string.Format("0x{0:X4}", entry_read16[9]);
				txtR11.Text = string.Format("0x{0:X4}", entry_read16[10]);
				txtR12.Text = string.Format("0x{0:X4}", entry_read16[11]);
				txtR13.Text = string.Format("0x{0:X4}", entry_read16[12]);
				txtR14.Text = string.Format("0x{0:X4}", entry_read16[13]);
				txtR15.Text = string.Format("0x{0:X4}", entry_read16[14]);
				txtR16.Text = string.Format("0x{0:X4}", entry_read16[15]);
			}
        }
    }
}
