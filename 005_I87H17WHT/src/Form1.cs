/*
It shows how to get the AI module current and voltage input and read
Max value and Min value of all channels.
*/
using System;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using WELNERIO;

namespace I87H17W_HT
    {
/// <summary>
/// Opens a serial port through HTIO_SDK and reads analog input values from the eight channels of a
/// module, along with each channel's stored maximum and minimum, which it can also clear. The combo
/// box and radio button handlers copy the user's choices into shared fields: port, baudrate, iAddr,
/// islot, iTimeout, ichksum, ichannel and dataFormat. btnOpen_Click turns these into a handle in
/// hPort and fixes iAddr, and each read or clear call then passes hPort, iAddr, ichksum and
/// iTimeout to the SDK. While the port is open the connection controls are disabled, so those
/// fields stay fixed until btnClose_Click succeeds. A data format index below 2 selects the float
/// calls and 2 selects the 16-bit calls, and a 200 ms timer can repeat the all-channel read while
/// AutoRead is checked.
/// </summary>
public class Form1 : System.Windows.Forms.Form
    {
        /// <summary>
        /// Index 0 in the m_CP list, which shows as "COM0". When it is chosen, the module address
        /// is derived from the Slot list instead of the Address list.
        /// </summary>
        public static readonly byte BACKPLANE_PORT = 0;
        /// <summary>
        /// Sizes the reading arrays and bounds every channel loop. It matches the eight Value, Max
        /// and Min box columns.
        /// </summary>
        public static readonly byte MAX_CHANNEL = 8;
        /// <summary>
        /// Passed as the selector to the SDK's high/low calls to pick the stored maximum.
        /// </summary>
        public static readonly byte HISTATE = 1;
        /// <summary>
        /// Passed as the same selector to pick the stored minimum.
        /// </summary>
        public static readonly byte LOSTATE = 0;

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.MainMenu mainMenu1;
        private System.Windows.Forms.Label lable1;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.ComboBox m_CP;
        private System.Windows.Forms.ComboBox m_BR;
        private System.Windows.Forms.ComboBox m_Addr;
        private System.Windows.Forms.ComboBox m_Slot;
        private System.Windows.Forms.ComboBox m_TO;
        private System.Windows.Forms.RadioButton m_Enable;
        private System.Windows.Forms.RadioButton m_Disable;
        private System.Windows.Forms.Button btnOpen;
        private System.Windows.Forms.Button btnClose;
        private System.Windows.Forms.StatusBar m_Show;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label label19;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.ComboBox m_SelCH;
        private System.Windows.Forms.TextBox m_SCH;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Button btn_ReadMultiVal;
        private System.Windows.Forms.Label label18;
        private System.Windows.Forms.TextBox m_Val0;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.Label label16;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Panel panel5;
        private System.Windows.Forms.ComboBox m_DF;
        private System.Windows.Forms.Label label20;
        private System.Windows.Forms.Button btn_ReadSingleVal;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.TextBox m_Val7;
        private System.Windows.Forms.TextBox m_Val6;
        private System.Windows.Forms.TextBox m_Val5;
        private System.Windows.Forms.TextBox m_Val4;
        private System.Windows.Forms.TextBox m_Val3;
        private System.Windows.Forms.TextBox m_Val2;
        private System.Windows.Forms.TextBox m_Val1;
        private System.Windows.Forms.Button btn_Clear;
        private System.Windows.Forms.TextBox m_Minch7;
        private System.Windows.Forms.TextBox m_Minch6;
        private System.Windows.Forms.TextBox m_Minch5;
        private System.Windows.Forms.TextBox m_Minch4;
        private System.Windows.Forms.TextBox m_Minch3;
        private System.Windows.Forms.TextBox m_Minch2;
        private System.Windows.Forms.TextBox m_Minch1;
        private System.Windows.Forms.TextBox m_Minch0;
        private System.Windows.Forms.TextBox m_Maxch7;
        private System.Windows.Forms.TextBox m_Maxch6;
        private System.Windows.Forms.TextBox m_Maxch5;
        private System.Windows.Forms.TextBox m_Maxch4;
        private System.Windows.Forms.TextBox m_Maxch3;
        private System.Windows.Forms.TextBox m_Maxch2;
        private System.Windows.Forms.TextBox m_Maxch1;
        private System.Windows.Forms.TextBox m_Maxch0;
        private System.Windows.Forms.Timer timer1;
        private System.Windows.Forms.CheckBox chk_AutoRead;
        /// <summary>
        /// IntPtr.Zero means no port is open. Only btnOpen_Click sets a real handle, and
        /// btnClose_Click and Dispose put it back to Zero.
        /// </summary>
        private IntPtr hPort=IntPtr.Zero;
        /// <summary>
        /// Index in m_CP. Because the list is built as "COM0" to "COM255", the index equals the COM
        /// number used in the open string.
        /// </summary>
        private byte port=0;
        private byte ichannel=0;
        /// <summary>
        /// Last SDK return code. For reads and clears, 0 means success, and for uart_Close, 0 means
        /// failure.
        /// </summary>
        private int ret=0;
        private uint  baudrate=0;
        /// <summary>
        /// Parsed from the text of m_TO, so it is always a multiple of 10 from 0 to 1990. The
        /// default index 10 gives 100.
        /// </summary>
        private ushort iTimeout=0;
        /// <summary>
        /// Index in m_DF: 0 and 1 take the float read path, and 2 takes the hex path.
        /// </summary>
        private ushort dataFormat=0;
        /// <summary>
        /// Address sent with every command. btnOpen_Click overwrites it, using the slot when the
        /// port is BACKPLANE_PORT.
        /// </summary>
        private short iAddr=0;
        /// <summary>
        /// Checksum flag for every SDK call: 1 after Enable changes, 0 after Disable changes.
        /// </summary>
        private short ichksum=0;
        /// <summary>
        /// Index in m_Slot, in the range 0 to 8. It is used only when the port is BACKPLANE_PORT.
        /// </summary>
        private short islot=0;

		public Form1()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Windows Forms needs the UI thread to be single-threaded apartment.
		/// </summary>
		[STAThread]
		static void Main()
		{
			Application.Run(new Form1());
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
        protected override void Dispose(bool disposing)
        {
            if( disposing )
            {
                if(components != null)
                {
                    components.Dispose();
                }
            }
            // A port left open when the form closes is closed with it.
            if (hPort != IntPtr.Zero)
            {
                HTIO_SDK.uart_Close(hPort);
                // Zeroing the handle keeps a repeated Dispose from closing the same port twice.
                hPort = IntPtr.Zero;
            }
            base.Dispose( disposing );
        }

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.mainMenu1 = new System.Windows.Forms.MainMenu();
            this.lable1 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.m_CP = new System.Windows.Forms.ComboBox();
            this.m_BR = new System.Windows.Forms.ComboBox();
            this.m_Addr = new System.Windows.Forms.ComboBox();
            this.m_Slot = new System.Windows.Forms.ComboBox();
            this.m_TO = new System.Windows.Forms.ComboBox();
            this.m_Enable = new System.Windows.Forms.RadioButton();
            this.m_Disable = new System.Windows.Forms.RadioButton();
            this.btnOpen = new System.Windows.Forms.Button();
            this.btnClose = new System.Windows.Forms.Button();
            this.m_Show = new System.Windows.Forms.StatusBar();
            this.panel1 = new System.Windows.Forms.Panel();
            this.label19 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.m_SelCH = new System.Windows.Forms.ComboBox();
            this.m_SCH = new System.Windows.Forms.TextBox();
            this.panel3 = new System.Windows.Forms.Panel();
            this.m_Minch7 = new System.Windows.Forms.TextBox();
            this.m_Minch6 = new System.Windows.Forms.TextBox();
            this.m_Minch5 = new System.Windows.Forms.TextBox();
            this.m_Minch4 = new System.Windows.Forms.TextBox();
            this.m_Minch3 = new System.Windows.Forms.TextBox();
            this.m_Minch2 = new System.Windows.Forms.TextBox();
            this.m_Minch1 = new System.Windows.Forms.TextBox();
            this.m_Minch0 = new System.Windows.Forms.TextBox();
            this.m_Maxch7 = new System.Windows.Forms.TextBox();
            this.m_Maxch6 = new System.Windows.Forms.TextBox();
            this.m_Maxch5 = new System.Windows.Forms.TextBox();
            this.m_Maxch4 = new System.Windows.Forms.TextBox();
            this.m_Maxch3 = new System.Windows.Forms.TextBox();
            this.m_Maxch2 = new System.Windows.Forms.TextBox();
            this.m_Maxch1 = new System.Windows.Forms.TextBox();
            this.m_Maxch0 = new System.Windows.Forms.TextBox();
            this.m_Val7 = new System.Windows.Forms.TextBox();
            this.m_Val6 = new System.Windows.Forms.TextBox();
            this.m_Val5 = new System.Windows.Forms.TextBox();
            this.m_Val4 = new System.Windows.Forms.TextBox();
            this.m_Val3 = new System.Windows.Forms.TextBox();
            this.m_Val2 = new System.Windows.Forms.TextBox();
            this.m_Val1 = new System.Windows.Forms.TextBox();
            this.btn_Clear = new System.Windows.Forms.Button();
            this.label10 = new System.Windows.Forms.Label();
            this.label17 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.btn_ReadMultiVal = new System.Windows.Forms.Button();
            this.label18 = new System.Windows.Forms.Label();
            this.m_Val0 = new System.Windows.Forms.TextBox();
            this.label13 = new System.Windows.Forms.Label();
            this.label14 = new System.Windows.Forms.Label();
            this.label15 = new System.Windows.Forms.Label();
            this.label16 = new System.Windows.Forms.Label();
            this.label12 = new System.Windows.Forms.Label();
            this.label11 = new System.Windows.Forms.Label();
            this.panel4 = new System.Windows.Forms.Panel();
            this.btn_ReadSingleVal = new System.Windows.Forms.Button();
            this.panel5 = new System.Windows.Forms.Panel();
            this.m_DF = new System.Windows.Forms.ComboBox();
            this.label20 = new System.Windows.Forms.Label();
            this.timer1 = new System.Windows.Forms.Timer();
            this.chk_AutoRead = new System.Windows.Forms.CheckBox();
            this.panel1.SuspendLayout();
            this.panel3.SuspendLayout();
            this.panel4.SuspendLayout();
            this.panel5.SuspendLayout();
            this.SuspendLayout();
            // 
            // lable1
            // 
            this.lable1.Location = new System.Drawing.Point(21, 59);
            this.lable1.Name = "lable1";
            this.lable1.Size = new System.Drawing.Size(62, 19);
            this.lable1.Text = "ComPort";
            // 
            // label1
            // 
            this.label1.Location = new System.Drawing.Point(21, 88);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(62, 19);
            this.label1.Text = "BaudRate";
            // 
            // label2
            // 
            this.label2.Location = new System.Drawing.Point(21, 117);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(62, 19);
            this.label2.Text = "Address";
            // 
            // label3
            // 
            this.label3.Location = new System.Drawing.Point(21, 146);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(62, 19);
            this.label3.Text = "Slot";
            // 
            // label4
            // 
            this.label4.Location = new System.Drawing.Point(21, 175);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(62, 19);
            this.label4.Text = "TimeOut";
            // 
            // m_CP
            // 
            this.m_CP.Location = new System.Drawing.Point(91, 57);
            this.m_CP.Name = "m_CP";
            this.m_CP.Size = new System.Drawing.Size(70, 23);
            this.m_CP.TabIndex = 5;
            this.m_CP.SelectedIndexChanged += new System.EventHandler(this.m_CP_SelectedIndexChanged);
            // 
            // m_BR
            // 
            this.m_BR.Items.Add("1200");
            this.m_BR.Items.Add("2400");
            this.m_BR.Items.Add("4800");
            this.m_BR.Items.Add("9600");
            this.m_BR.Items.Add("19200");
            this.m_BR.Items.Add("38400");
            this.m_BR.Items.Add("57600");
            this.m_BR.Items.Add("115200");
            this.m_BR.Location = new System.Drawing.Point(91, 86);
            this.m_BR.Name = "m_BR";
            this.m_BR.Size = new System.Drawing.Size(70, 23);
            this.m_BR.TabIndex = 6;
            this.m_BR.SelectedIndexChanged += new System.EventHandler(this.m_BR_SelectedIndexChanged);
            // 
            // m_Addr
            // 
            this.m_Addr.Location = new System.Drawing.Point(91, 115);
            this.m_Addr.Name = "m_Addr";
            this.m_Addr.Size = new System.Drawing.Size(70, 23);
            this.m_Addr.TabIndex = 7;
            this.m_Addr.SelectedIndexChanged += new System.EventHandler(this.m_Addr_SelectedIndexChanged);
            // 
            // m_Slot
            // 
            this.m_Slot.Items.Add("0");
            this.m_Slot.Items.Add("1");
            this.m_Slot.Items.Add("2");
            this.m_Slot.Items.Add("3");
            this.m_Slot.Items.Add("4");
            this.m_Slot.Items.Add("5");
            this.m_Slot.Items.Add("6");
            this.m_Slot.Items.Add("7");
            this.m_Slot.Items.Add("8");
            this.m_Slot.Location = new System.Drawing.Point(91, 144);
            this.m_Slot.Name = "m_Slot";
            this.m_Slot.Size = new System.Drawing.Size(70, 23);
            this.m_Slot.TabIndex = 8;
            this.m_Slot.SelectedIndexChanged += new System.EventHandler(this.m_Slot_SelectedIndexChanged);
            // 
            // m_TO
            // 
            this.m_TO.Location = new System.Drawing.Point(91, 173);
            this.m_TO.Name = "m_TO";
            this.m_TO.Size = new System.Drawing.Size(70, 23);
            this.m_TO.TabIndex = 9;
            this.m_TO.SelectedIndexChanged += new System.EventHandler(this.m_TO_SelectedIndexChanged);
            // 
            // m_Enable
            // 
            this.m_Enable.Location = new System.Drawing.Point(25, 216);
            this.m_Enable.Name = "m_Enable";
            this.m_Enable.Size = new System.Drawing.Size(64, 19);
            this.m_Enable.TabIndex = 10;
            this.m_Enable.TabStop = false;
            this.m_Enable.Text = "Enable";
            this.m_Enable.CheckedChanged += new System.EventHandler(this.m_Enable_CheckedChanged);
            // 
            // m_Disable
            // 
            this.m_Disable.Checked = true;
            this.m_Disable.Location = new System.Drawing.Point(107, 216);
            this.m_Disable.Name = "m_Disable";
            this.m_Disable.Size = new System.Drawing.Size(69, 19);
            this.m_Disable.TabIndex = 11;
            this.m_Disable.Text = "Disable";
            this.m_Disable.CheckedChanged += new System.EventHandler(this.m_Disable_CheckedChanged);
            // 
            // btnOpen
            // 
            this.btnOpen.BackColor = System.Drawing.Color.FromArgb(((System.Byte)(192)), ((System.Byte)(192)), ((System.Byte)(255)));
            this.btnOpen.Location = new System.Drawing.Point(17, 255);
            this.btnOpen.Name = "btnOpen";
            this.btnOpen.Size = new System.Drawing.Size(66, 27);
            this.btnOpen.TabIndex = 12;
            this.btnOpen.Text = "Open";
            this.btnOpen.Click += new System.EventHandler(this.btnOpen_Click);
            // 
            // btnClose
            // 
            this.btnClose.BackColor = System.Drawing.Color.FromArgb(((System.Byte)(192)), ((System.Byte)(192)), ((System.Byte)(255)));
            this.btnClose.Location = new System.Drawing.Point(101, 255);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(66, 27);
            this.btnClose.TabIndex = 13;
            this.btnClose.Text = "Close";
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // m_Show
            // 
            this.m_Show.Location = new System.Drawing.Point(0, 386);
            this.m_Show.Name = "m_Show";
            this.m_Show.Size = new System.Drawing.Size(750, 24);
            this.m_Show.Text = "Cmd_Status : ";
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(255)), ((System.Byte)(192)));
            this.panel1.Controls.Add(this.label19);
            this.panel1.Controls.Add(this.btnClose);
            this.panel1.Controls.Add(this.btnOpen);
            this.panel1.Controls.Add(this.m_Disable);
            this.panel1.Controls.Add(this.m_Enable);
            this.panel1.Controls.Add(this.m_TO);
            this.panel1.Controls.Add(this.m_Slot);
            this.panel1.Controls.Add(this.m_Addr);
            this.panel1.Controls.Add(this.m_BR);
            this.panel1.Controls.Add(this.m_CP);
            this.panel1.Controls.Add(this.label4);
            this.panel1.Controls.Add(this.label3);
            this.panel1.Controls.Add(this.label2);
            this.panel1.Controls.Add(this.label1);
            this.panel1.Controls.Add(this.lable1);
            this.panel1.Location = new System.Drawing.Point(16, 17);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(187, 363);
            // 
            // label19
            // 
            this.label19.BackColor = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(255)), ((System.Byte)(192)));
            this.label19.Font = new System.Drawing.Font("Tahoma", 10F, System.Drawing.FontStyle.Bold);
            this.label19.Location = new System.Drawing.Point(27, 13);
            this.label19.Name = "label19";
            this.label19.Size = new System.Drawing.Size(144, 20);
            this.label19.Text = "[ ComPort Setting ]";
            // 
            // label5
            // 
            this.label5.Location = new System.Drawing.Point(63, 12);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(66, 19);
            this.label5.Text = "Channel";
            // 
            // label6
            // 
            this.label6.Location = new System.Drawing.Point(200, 12);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(46, 19);
            this.label6.Text = "Value";
            // 
            // m_SelCH
            // 
            this.m_SelCH.Items.Add("0");
            this.m_SelCH.Items.Add("1");
            this.m_SelCH.Items.Add("2");
            this.m_SelCH.Items.Add("3");
            this.m_SelCH.Items.Add("4");
            this.m_SelCH.Items.Add("5");
            this.m_SelCH.Items.Add("6");
            this.m_SelCH.Items.Add("7");
            this.m_SelCH.Items.Add("8");
            this.m_SelCH.Items.Add("9");
            this.m_SelCH.Items.Add("10");
            this.m_SelCH.Items.Add("11");
            this.m_SelCH.Items.Add("12");
            this.m_SelCH.Items.Add("13");
            this.m_SelCH.Items.Add("14");
            this.m_SelCH.Items.Add("15");
            this.m_SelCH.Location = new System.Drawing.Point(119, 10);
            this.m_SelCH.Name = "m_SelCH";
            this.m_SelCH.Size = new System.Drawing.Size(60, 23);
            this.m_SelCH.TabIndex = 34;
            this.m_SelCH.SelectedIndexChanged += new System.EventHandler(this.m_SelCH_SelectedIndexChanged);
            // 
            // m_SCH
            // 
            this.m_SCH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_SCH.Location = new System.Drawing.Point(242, 10);
            this.m_SCH.Name = "m_SCH";
            this.m_SCH.ReadOnly = true;
            this.m_SCH.Size = new System.Drawing.Size(66, 23);
            this.m_SCH.TabIndex = 36;
            // 
            // panel3
            // 
            this.panel3.BackColor = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(255)), ((System.Byte)(192)));
            this.panel3.Controls.Add(this.chk_AutoRead);
            this.panel3.Controls.Add(this.m_Minch7);
            this.panel3.Controls.Add(this.m_Minch6);
            this.panel3.Controls.Add(this.m_Minch5);
            this.panel3.Controls.Add(this.m_Minch4);
            this.panel3.Controls.Add(this.m_Minch3);
            this.panel3.Controls.Add(this.m_Minch2);
            this.panel3.Controls.Add(this.m_Minch1);
            this.panel3.Controls.Add(this.m_Minch0);
            this.panel3.Controls.Add(this.m_Maxch7);
            this.panel3.Controls.Add(this.m_Maxch6);
            this.panel3.Controls.Add(this.m_Maxch5);
            this.panel3.Controls.Add(this.m_Maxch4);
            this.panel3.Controls.Add(this.m_Maxch3);
            this.panel3.Controls.Add(this.m_Maxch2);
            this.panel3.Controls.Add(this.m_Maxch1);
            this.panel3.Controls.Add(this.m_Maxch0);
            this.panel3.Controls.Add(this.m_Val7);
            this.panel3.Controls.Add(this.m_Val6);
            this.panel3.Controls.Add(this.m_Val5);
            this.panel3.Controls.Add(this.m_Val4);
            this.panel3.Controls.Add(this.m_Val3);
            this.panel3.Controls.Add(this.m_Val2);
            this.panel3.Controls.Add(this.m_Val1);
            this.panel3.Controls.Add(this.btn_Clear);
            this.panel3.Controls.Add(this.label10);
            this.panel3.Controls.Add(this.label17);
            this.panel3.Controls.Add(this.label7);
            this.panel3.Controls.Add(this.label8);
            this.panel3.Controls.Add(this.label9);
            this.panel3.Controls.Add(this.btn_ReadMultiVal);
            this.panel3.Controls.Add(this.label18);
            this.panel3.Controls.Add(this.m_Val0);
            this.panel3.Controls.Add(this.label13);
            this.panel3.Controls.Add(this.label14);
            this.panel3.Controls.Add(this.label15);
            this.panel3.Controls.Add(this.label16);
            this.panel3.Controls.Add(this.label12);
            this.panel3.Controls.Add(this.label11);
            this.panel3.Location = new System.Drawing.Point(15, 42);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(495, 258);
           
            // 
            // m_Minch7
            // 
            this.m_Minch7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Minch7.Location = new System.Drawing.Point(288, 224);
            this.m_Minch7.Name = "m_Minch7";
            this.m_Minch7.ReadOnly = true;
            this.m_Minch7.Size = new System.Drawing.Size(78, 23);
            this.m_Minch7.TabIndex = 98;
            // 
            // m_Minch6
            // 
            this.m_Minch6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Minch6.Location = new System.Drawing.Point(288, 196);
            this.m_Minch6.Name = "m_Minch6";
            this.m_Minch6.ReadOnly = true;
            this.m_Minch6.Size = new System.Drawing.Size(78, 23);
            this.m_Minch6.TabIndex = 97;
            // 
            // m_Minch5
            // 
            this.m_Minch5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Minch5.Location = new System.Drawing.Point(288, 168);
            this.m_Minch5.Name = "m_Minch5";
            this.m_Minch5.ReadOnly = true;
            this.m_Minch5.Size = new System.Drawing.Size(78, 23);
            this.m_Minch5.TabIndex = 96;
            // 
            // m_Minch4
            // 
            this.m_Minch4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Minch4.Location = new System.Drawing.Point(288, 140);
            this.m_Minch4.Name = "m_Minch4";
            this.m_Minch4.ReadOnly = true;
            this.m_Minch4.Size = new System.Drawing.Size(78, 23);
            this.m_Minch4.TabIndex = 95;
            // 
            // m_Minch3
            // 
            this.m_Minch3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Minch3.Location = new System.Drawing.Point(288, 112);
            this.m_Minch3.Name = "m_Minch3";
            this.m_Minch3.ReadOnly = true;
            this.m_Minch3.Size = new System.Drawing.Size(78, 23);
            this.m_Minch3.TabIndex = 94;
            // 
            // m_Minch2
            // 
            this.m_Minch2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Minch2.Location = new System.Drawing.Point(288, 84);
            this.m_Minch2.Name = "m_Minch2";
            this.m_Minch2.ReadOnly = true;
            this.m_Minch2.Size = new System.Drawing.Size(78, 23);
            this.m_Minch2.TabIndex = 93;
            // 
            // m_Minch1
            // 
            this.m_Minch1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Minch1.Location = new System.Drawing.Point(288, 56);
            this.m_Minch1.Name = "m_Minch1";
            this.m_Minch1.ReadOnly = true;
            this.m_Minch1.Size = new System.Drawing.Size(78, 23);
            this.m_Minch1.TabIndex = 92;
            // 
            // m_Minch0
            // 
            this.m_Minch0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Minch0.Location = new System.Drawing.Point(288, 28);
            this.m_Minch0.Name = "m_Minch0";
            this.m_Minch0.ReadOnly = true;
            this.m_Minch0.Size = new System.Drawing.Size(78, 23);
            this.m_Minch0.TabIndex = 91;
            // 
            // m_Maxch7
            // 
            this.m_Maxch7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Maxch7.Location = new System.Drawing.Point(188, 224);
            this.m_Maxch7.Name = "m_Maxch7";
            this.m_Maxch7.ReadOnly = true;
            this.m_Maxch7.Size = new System.Drawing.Size(78, 23);
            this.m_Maxch7.TabIndex = 90;
            // 
            // m_Maxch6
            // 
            this.m_Maxch6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Maxch6.Location = new System.Drawing.Point(188, 196);
            this.m_Maxch6.Name = "m_Maxch6";
            this.m_Maxch6.ReadOnly = true;
            this.m_Maxch6.Size = new System.Drawing.Size(78, 23);
            this.m_Maxch6.TabIndex = 89;
            // 
            // m_Maxch5
            // 
            this.m_Maxch5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Maxch5.Location = new System.Drawing.Point(188, 168);
            this.m_Maxch5.Name = "m_Maxch5";
            this.m_Maxch5.ReadOnly = true;
            this.m_Maxch5.Size = new System.Drawing.Size(78, 23);
            this.m_Maxch5.TabIndex = 88;
            // 
            // m_Maxch4
            // 
            this.m_Maxch4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Maxch4.Location = new System.Drawing.Point(188, 140);
            this.m_Maxch4.Name = "m_Maxch4";
            this.m_Maxch4.ReadOnly = true;
            this.m_Maxch4.Size = new System.Drawing.Size(78, 23);
            this.m_Maxch4.TabIndex = 87;
            // 
            // m_Maxch3
            // 
            this.m_Maxch3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Maxch3.Location = new System.Drawing.Point(188, 112);
            this.m_Maxch3.Name = "m_Maxch3";
            this.m_Maxch3.ReadOnly = true;
            this.m_Maxch3.Size = new System.Drawing.Size(78, 23);
            this.m_Maxch3.TabIndex = 86;
            // 
            // m_Maxch2
            // 
            this.m_Maxch2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Maxch2.Location = new System.Drawing.Point(188, 84);
            this.m_Maxch2.Name = "m_Maxch2";
            this.m_Maxch2.ReadOnly = true;
            this.m_Maxch2.Size = new System.Drawing.Size(78, 23);
            this.m_Maxch2.TabIndex = 85;
            // 
            // m_Maxch1
            // 
            this.m_Maxch1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Maxch1.Location = new System.Drawing.Point(188, 56);
            this.m_Maxch1.Name = "m_Maxch1";
            this.m_Maxch1.ReadOnly = true;
            this.m_Maxch1.Size = new System.Drawing.Size(78, 23);
            this.m_Maxch1.TabIndex = 84;
            // 
            // m_Maxch0
            // 
            this.m_Maxch0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Maxch0.Location = new System.Drawing.Point(188, 28);
            this.m_Maxch0.Name = "m_Maxch0";
            this.m_Maxch0.ReadOnly = true;
            this.m_Maxch0.Size = new System.Drawing.Size(78, 23);
            this.m_Maxch0.TabIndex = 83;
            // 
            // m_Val7
            // 
            this.m_Val7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Val7.Location = new System.Drawing.Point(86, 224);
            this.m_Val7.Name = "m_Val7";
            this.m_Val7.ReadOnly = true;
            this.m_Val7.Size = new System.Drawing.Size(78, 23);
            this.m_Val7.TabIndex = 70;
            // 
            // m_Val6
            // 
            this.m_Val6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Val6.Location = new System.Drawing.Point(86, 196);
            this.m_Val6.Name = "m_Val6";
            this.m_Val6.ReadOnly = true;
            this.m_Val6.Size = new System.Drawing.Size(78, 23);
            this.m_Val6.TabIndex = 69;
            // 
            // m_Val5
            // 
            this.m_Val5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Val5.Location = new System.Drawing.Point(86, 168);
            this.m_Val5.Name = "m_Val5";
            this.m_Val5.ReadOnly = true;
            this.m_Val5.Size = new System.Drawing.Size(78, 23);
            this.m_Val5.TabIndex = 68;
            // 
            // m_Val4
            // 
            this.m_Val4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Val4.Location = new System.Drawing.Point(86, 140);
            this.m_Val4.Name = "m_Val4";
            this.m_Val4.ReadOnly = true;
            this.m_Val4.Size = new System.Drawing.Size(78, 23);
            this.m_Val4.TabIndex = 67;
            // 
            // m_Val3
            // 
            this.m_Val3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Val3.Location = new System.Drawing.Point(86, 112);
            this.m_Val3.Name = "m_Val3";
            this.m_Val3.ReadOnly = true;
            this.m_Val3.Size = new System.Drawing.Size(78, 23);
            this.m_Val3.TabIndex = 66;
            // 
            // m_Val2
            // 
            this.m_Val2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Val2.Location = new System.Drawing.Point(86, 84);
            this.m_Val2.Name = "m_Val2";
            this.m_Val2.ReadOnly = true;
            this.m_Val2.Size = new System.Drawing.Size(78, 23);
            this.m_Val2.TabIndex = 65;
            // 
            // m_Val1
            // 
            this.m_Val1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Val1.Location = new System.Drawing.Point(86, 56);
            this.m_Val1.Name = "m_Val1";
            this.m_Val1.ReadOnly = true;
            this.m_Val1.Size = new System.Drawing.Size(78, 23);
            this.m_Val1.TabIndex = 64;
            // 
            // btn_Clear
            // 
            this.btn_Clear.BackColor = System.Drawing.Color.FromArgb(((System.Byte)(192)), ((System.Byte)(255)), ((System.Byte)(255)));
            this.btn_Clear.Location = new System.Drawing.Point(392, 158);
            this.btn_Clear.Name = "btn_Clear";
            this.btn_Clear.Size = new System.Drawing.Size(90, 35);
            this.btn_Clear.TabIndex = 63;
            this.btn_Clear.Text = "Clear";
            this.btn_Clear.Click += new System.EventHandler(this.btn_Clear_Click);
            // 
            // label10
            // 
            this.label10.Location = new System.Drawing.Point(31, 198);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(36, 19);
            this.label10.Text = "CH6";
            // 
            // label17
            // 
            this.label17.Location = new System.Drawing.Point(31, 226);
            this.label17.Name = "label17";
            this.label17.Size = new System.Drawing.Size(36, 19);
            this.label17.Text = "CH7";
            // 
            // label7
            // 
            this.label7.Location = new System.Drawing.Point(31, 142);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(36, 19);
            this.label7.Text = "CH4";
            // 
            // label8
            // 
            this.label8.Location = new System.Drawing.Point(31, 170);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(36, 19);
            this.label8.Text = "CH5";
            // 
            // label9
            // 
            this.label9.Location = new System.Drawing.Point(31, 114);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(36, 19);
            this.label9.Text = "CH3";
            // 
            // btn_ReadMultiVal
            // 
            this.btn_ReadMultiVal.BackColor = System.Drawing.Color.FromArgb(((System.Byte)(192)), ((System.Byte)(255)), ((System.Byte)(255)));
            this.btn_ReadMultiVal.Location = new System.Drawing.Point(392, 98);
            this.btn_ReadMultiVal.Name = "btn_ReadMultiVal";
            this.btn_ReadMultiVal.Size = new System.Drawing.Size(90, 35);
            this.btn_ReadMultiVal.TabIndex = 5;
            this.btn_ReadMultiVal.Text = "Read";
            this.btn_ReadMultiVal.Click += new System.EventHandler(this.btn_ReadMultiVal_Click);
            // 
            // label18
            // 
            this.label18.Location = new System.Drawing.Point(31, 58);
            this.label18.Name = "label18";
            this.label18.Size = new System.Drawing.Size(36, 19);
            this.label18.Text = "CH1";
            // 
            // m_Val0
            // 
            this.m_Val0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.m_Val0.Location = new System.Drawing.Point(86, 28);
            this.m_Val0.Name = "m_Val0";
            this.m_Val0.ReadOnly = true;
            this.m_Val0.Size = new System.Drawing.Size(78, 23);
            this.m_Val0.TabIndex = 56;
            // 
            // label13
            // 
            this.label13.Font = new System.Drawing.Font("Tahoma", 10F, System.Drawing.FontStyle.Bold);
            this.label13.Location = new System.Drawing.Point(308, 7);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(38, 19);
            this.label13.Text = "Min";
            // 
            // label14
            // 
            this.label14.Font = new System.Drawing.Font("Tahoma", 10F, System.Drawing.FontStyle.Bold);
            this.label14.Location = new System.Drawing.Point(102, 7);
            this.label14.Name = "label14";
            this.label14.Size = new System.Drawing.Size(62, 19);
            this.label14.Text = "Value";
            // 
            // label15
            // 
            this.label15.Font = new System.Drawing.Font("Tahoma", 10F, System.Drawing.FontStyle.Bold);
            this.label15.Location = new System.Drawing.Point(208, 7);
            this.label15.Name = "label15";
            this.label15.Size = new System.Drawing.Size(39, 19);
            this.label15.Text = "Max";
            // 
            // label16
            // 
            this.label16.Font = new System.Drawing.Font("Tahoma", 10F, System.Drawing.FontStyle.Bold);
            this.label16.Location = new System.Drawing.Point(22, 7);
            this.label16.Name = "label16";
            this.label16.Size = new System.Drawing.Size(62, 19);
            this.label16.Text = "channel";
            // 
            // label12
            // 
            this.label12.Location = new System.Drawing.Point(31, 86);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(36, 19);
            this.label12.Text = "CH2";
            // 
            // label11
            // 
            this.label11.Location = new System.Drawing.Point(31, 30);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(36, 19);
            this.label11.Text = "CH0";
            // 
            // panel4
            // 
            this.panel4.BackColor = System.Drawing.Color.FromArgb(((System.Byte)(192)), ((System.Byte)(255)), ((System.Byte)(192)));
            this.panel4.Controls.Add(this.btn_ReadSingleVal);
            this.panel4.Controls.Add(this.panel3);
            this.panel4.Controls.Add(this.m_SCH);
            this.panel4.Controls.Add(this.m_SelCH);
            this.panel4.Controls.Add(this.label6);
            this.panel4.Controls.Add(this.label5);
            this.panel4.Location = new System.Drawing.Point(209, 64);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(525, 316);
            // 
            // btn_ReadSingleVal
            // 
            this.btn_ReadSingleVal.BackColor = System.Drawing.Color.FromArgb(((System.Byte)(192)), ((System.Byte)(224)), ((System.Byte)(255)));
            this.btn_ReadSingleVal.Location = new System.Drawing.Point(333, 7);
            this.btn_ReadSingleVal.Name = "btn_ReadSingleVal";
            this.btn_ReadSingleVal.Size = new System.Drawing.Size(151, 29);
            this.btn_ReadSingleVal.TabIndex = 61;
            this.btn_ReadSingleVal.Text = "Read Single Ch. Value";
            this.btn_ReadSingleVal.Click += new System.EventHandler(this.btn_ReadSingleVal_Click);
            // 
            // panel5
            // 
            this.panel5.BackColor = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(255)), ((System.Byte)(192)));
            this.panel5.Controls.Add(this.m_DF);
            this.panel5.Controls.Add(this.label20);
            this.panel5.Location = new System.Drawing.Point(209, 18);
            this.panel5.Name = "panel5";
            this.panel5.Size = new System.Drawing.Size(524, 40);
            // 
            // m_DF
            // 
            this.m_DF.Items.Add("Engineer Mode");
            this.m_DF.Items.Add("FSR Mode");
            this.m_DF.Items.Add("2\'s Complement");
            this.m_DF.Location = new System.Drawing.Point(228, 9);
            this.m_DF.Name = "m_DF";
            this.m_DF.Size = new System.Drawing.Size(172, 23);
            this.m_DF.TabIndex = 35;
            this.m_DF.SelectedIndexChanged += new System.EventHandler(this.m_DF_SelectedIndexChanged);
            // 
            // label20
            // 
            this.label20.Location = new System.Drawing.Point(144, 11);
            this.label20.Name = "label20";
            this.label20.Size = new System.Drawing.Size(89, 19);
            this.label20.Text = "Data Format";
            // 
            // timer1
            // 
            this.timer1.Interval = 200;
            this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
            // 
            // chk_AutoRead
            // 
            this.chk_AutoRead.Location = new System.Drawing.Point(392, 56);
            this.chk_AutoRead.Name = "chk_AutoRead";
            this.chk_AutoRead.Size = new System.Drawing.Size(92, 20);
            this.chk_AutoRead.TabIndex = 111;
            this.chk_AutoRead.Text = "AutoRead";
            this.chk_AutoRead.CheckStateChanged += new System.EventHandler(this.chk_AutoRead_CheckStateChanged);
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(750, 410);
            this.Controls.Add(this.panel5);
            this.Controls.Add(this.m_Show);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.panel4);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.Menu = this.mainMenu1;
            this.Name = "Form1";
            this.Text = "I-87H17W_AI_Demo (C#) - v2.00";
            this.Load += new System.EventHandler(this.Form1_Load);
            this.panel1.ResumeLayout(false);
            this.panel3.ResumeLayout(false);
            this.panel4.ResumeLayout(false);
            this.panel5.ResumeLayout(false);
            this.ResumeLayout(false);

        }
		#endregion

        /// <summary>
        /// Shows Msg in a plain OK box with an empty caption.
        /// </summary>
        public void ShowMsg(String Msg)
        {
            MessageBox.Show(Msg, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1);
        }

        /// <summary>
        /// Every status message goes through here, so the status bar always keeps the "Cmd_Status
        /// :" prefix.
        /// </summary>
        public void Show_CmdStatus(String Res)
        {
            m_Show.Text = "Cmd_Status :  " + Res;
        }
		
        /// <summary>
        /// Fills the lists and picks the defaults. Each SelectedIndex assignment raises that list's
        /// SelectedIndexChanged handler, which loads the matching field. So after Load, port is 0,
        /// baudrate is 115200, iAddr is 0, islot is 1, iTimeout is 100, dataFormat is 0 and
        /// ichannel is 0.
        /// </summary>
        private void Form1_Load(object sender, System.EventArgs e)
        {            
            short i=0;
            
            //port
            i=0;   
            for (i=0;i<=255;i++)
            {
                m_CP.Items.Add("COM"+i.ToString());
            }
            // Port 0 equals BACKPLANE_PORT, so the handler disables the Address list and enables
            // the Slot list.
            m_CP.SelectedIndex=0;
            // Index 7 is "115200", the last entry in the designer's list.
            m_BR.SelectedIndex=7;

			//address
			i=0;
			for (i=0; i<256;i++)
            {
                m_Addr.Items.Add(i.ToString());
            }
            m_Addr.SelectedIndex=0;
            // Repeats the state that m_CP_SelectedIndexChanged already set for port 0.
            m_Addr.Enabled = false;

            //slot
            m_Slot.SelectedIndex=1;
            m_Slot.Enabled = true;
            
			//timeout
            i=0;
            for (i=0; i<200;i++)
            {
				// Item n is the text of n*10, for example index 10 is "100".
				// m_TO_SelectedIndexChanged parses this text back into iTimeout.
				m_TO.Items.Add((i*10).ToString());
            }
            m_TO.SelectedIndex=10;

            // The designer already checks m_Disable, so no CheckedChanged fires here, and ichksum
            // keeps its initial 0.
            m_Disable.Checked = true;
            m_DF.SelectedIndex = 0;
            m_SelCH.SelectedIndex = 0;
            // Placeholder text shown until the first single-channel read replaces it.
            m_SCH.Text = "00.000";
        }

        /// <summary>
        /// Runs on any change of Enable's checked state and sets the checksum flag that every later
        /// SDK call receives.
        /// </summary>
        private void m_Enable_CheckedChanged(object sender, System.EventArgs e)
        {
            ichksum = 1;
        }

        private void m_Disable_CheckedChanged(object sender, System.EventArgs e)
        {
            ichksum = 0;
        }

        /// <summary>
        /// Also called from btnClose_Click with null arguments, which is fine because it reads only
        /// m_CP. Choosing BACKPLANE_PORT allows slot selection, and any other port allows address
        /// selection instead.
        /// </summary>
        private void m_CP_SelectedIndexChanged(object sender, System.EventArgs e)
        {         
          port = (byte)m_CP.SelectedIndex;
          if(port == BACKPLANE_PORT)
          {
             m_Addr.Enabled = false;
             m_Slot.Enabled = true;
          }
          else
          {
             m_Addr.Enabled = true;
             m_Slot.Enabled = false;
          }
        }

        private void m_BR_SelectedIndexChanged(object sender, System.EventArgs e)
        {
          // Every m_BR item is a plain number, so the conversion always succeeds, for example
          // "9600" gives 9600.
          baudrate = Convert.ToUInt32(m_BR.Text);
        }

        private void m_Addr_SelectedIndexChanged(object sender, System.EventArgs e)
        {
          iAddr = (short)m_Addr.SelectedIndex;
        }

        private void m_Slot_SelectedIndexChanged(object sender, System.EventArgs e)
        {
          islot = (short)m_Slot.SelectedIndex;
        }

        private void m_TO_SelectedIndexChanged(object sender, System.EventArgs e)
        {
          // m_TO items are the numbers 0 to 1990, which all fit in a UInt16.
          iTimeout = Convert.ToUInt16(m_TO.Text);
        }

        /// <summary>
        /// Opens a port only when none is open. On success it locks the connection controls and
        /// resolves the final address. On failure it leaves hPort at Zero so the next click tries
        /// again.
        /// </summary>
        private void btnOpen_Click(object sender, System.EventArgs e)
        {
          if(hPort == IntPtr.Zero)
          {
              // The port settings travel as ASCII bytes. For example, port 0 at the default rate
              // sends "COM0,115200,N,8,1".
              hPort = HTIO_SDK.uart_Open(Encoding.ASCII.GetBytes("COM" + port + "," + baudrate + ",N,8,1"));
              // uart_Open signals failure with a handle of -1.
              if(hPort == new IntPtr(-1))
              {
                  // The error code shown is the failed handle itself, so the message reads
                  // ErrCode:-1.
                  Show_CmdStatus("Open Com" + port + " NG (ErrCode:" + hPort + ")");
                  // Resetting to Zero keeps the next click from reporting "already Opened".
                  hPort = IntPtr.Zero;
                  return;
              }
              else
              {
                  Show_CmdStatus("Open Com" + port + " OK");
              }

              // Locking these controls keeps every field the reads depend on fixed for as long as
              // hPort is open.
              m_CP.Enabled = false;
              m_BR.Enabled = false;
              m_Addr.Enabled = false;
              m_Slot.Enabled = false;
              m_TO.Enabled = false;
              m_Disable.Enabled = false;
              m_Enable.Enabled = false;

              // The address is fixed here at open time, so changing the slot or address afterwards
              // needs a close and reopen.
              if(port == BACKPLANE_PORT)
              {
                 // For example, slot 1 gives the address HTIO_SDK.SLOT0 + 1.
                 iAddr = (short)(islot + HTIO_SDK.SLOT0);
              }
              else
              {
                 // A serial port takes the address picked in the Address list.
                 iAddr = (short)m_Addr.SelectedIndex;
              }
          }
          else
              Show_CmdStatus("Com" + port + " already Opened !!");
        }

        /// <summary>
        /// A nonzero return from uart_Close counts as success. Only then is hPort cleared and the
        /// connection controls unlocked. After a failed close, the handle and the locked controls
        /// stay as they were.
        /// </summary>
        private void btnClose_Click(object sender, System.EventArgs e)
        {
          ret = HTIO_SDK.uart_Close(hPort);
          if(ret == 0)
          {
              Show_CmdStatus("Close Com" + port + " NG");
          }
          else
          {
              hPort = IntPtr.Zero;

              Show_CmdStatus("Close Com" + port + " OK");

              m_CP.Enabled = true;
              m_BR.Enabled = true;
              // This enables the Address list briefly. The handler call that follows sets the
              // Address and Slot enablement that fits the current port.
              m_Addr.Enabled = true;
              // m_Slot is not re-enabled directly. This call enables it when the port is
              // BACKPLANE_PORT and disables it otherwise.
              m_CP_SelectedIndexChanged(null, null);
              m_TO.Enabled = true;
              m_Disable.Enabled = true;
              m_Enable.Enabled = true;
          }
        }

        /// <summary>
        /// Reads channel ichannel once: as a float when dataFormat is 0 or 1, or as a 16-bit value
        /// when dataFormat is 2. The result goes into m_SCH, or the word "Error" on failure.
        /// </summary>
        private void btn_ReadSingleVal_Click(object sender, System.EventArgs e)
        {
            Single msg = 0;
            UInt16 msg2 = 0;

            if (dataFormat < 2)
            {
                ret = HTIO_SDK.hart_ReadChfVal(hPort, iAddr, ichannel, ref msg, ichksum, iTimeout);
                // The under-range and over-range codes still count as a successful read, so the
                // returned value is shown instead of "Error".
                if((ret != 0)&&(ret != HTIO_SDK._UnderInputRange)&&(ret != HTIO_SDK._ExceedInputRange))
                {
                    Show_CmdStatus("Read AI Float Value NG (ErrCode=" + ret + ")");
                    m_SCH.Text = ("Error");
                    return;
                }
                else
                {
                    Show_CmdStatus("Read AI Float Value OK");
                    // The value is always shown with three decimals, for example 4.5 becomes
                    // "4.500".
                    m_SCH.Text = msg.ToString("f3");
                }
            }
            else
            {
                ret = HTIO_SDK.hart_ReadChhVal(hPort, iAddr, ichannel, ref msg2, ichksum, iTimeout);
                if((ret != 0)&&(ret != HTIO_SDK._UnderInputRange)&&(ret != HTIO_SDK._ExceedInputRange))
                {
                    Show_CmdStatus("Read AI Hex Value NG !! (ErrCode=" + ret + ")");
                    m_SCH.Text = ("Error");
                    return;
                }
                else
                {
                    Show_CmdStatus("Read AI Hex Value OK");
                    // Shown as four uppercase hex digits, for example 255 becomes "00FF".
                    m_SCH.Text = msg2.ToString("X04");
                }
            }
        }

        private void m_SelCH_SelectedIndexChanged(object sender, System.EventArgs e)
        {
          // The list offers channels 0 to 15. The chosen value is used only by the single-channel
          // read.
          ichannel =(byte)m_SelCH.SelectedIndex;
        }

        private void m_DF_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            // Only stored here. The read handlers branch on it, and it decides both which SDK
            // calls run and how their values are formatted.
            dataFormat = (UInt16)m_DF.SelectedIndex;
        }

        /// <summary>
        /// Makes three calls in a fixed order: current values, then maxima (HISTATE), then minima
        /// (LOSTATE). Each call fills the same array. The first failing call stops the sequence, so
        /// earlier columns show new data, later columns keep their old text, and the final OK
        /// status appears only if all three calls pass.
        /// </summary>
        private void btn_ReadMultiVal_Click(object sender, System.EventArgs e)
        {            
            // The SDK writes one entry per channel into these arrays, so both hold MAX_CHANNEL (8)
            // entries.
            Single[] msg = new Single[MAX_CHANNEL];
            UInt16[] msg2 = new UInt16[MAX_CHANNEL];
            string SFormat;
            short i = 0;

            if (dataFormat < 2)
            {
                ret = HTIO_SDK.hart_ReadAllfVal(hPort, iAddr, msg, ichksum, iTimeout);
                // As with the single read, the under-range and over-range codes let the values
                // through to the display.
                if((ret != 0)&&(ret != HTIO_SDK._UnderInputRange)&&(ret != HTIO_SDK._ExceedInputRange))
                {
                    Show_CmdStatus("Read All AI Float Value NG (ErrCode=" + ret + ")");
                    return;
                }
                
                for(i=0 ; i < MAX_CHANNEL ; i++)
                {
                    // Negative values get fewer decimals depending on the format: Engineer mode
                    // shows one, so -2.345 becomes "-2.3". FSR mode shows two, so -12.5 becomes
                    // "-12.50". Everything else shows three, so 4.5 becomes "4.500".
                    if((dataFormat == 0)&&(msg[i] < 0))
                    {
                        SFormat = msg[i].ToString("f1");
                    }
                    else if((dataFormat == 1)&&(msg[i] < 0))
                    {
                        SFormat = msg[i].ToString("f2");
                    }
                    else
                    {
                        SFormat = msg[i].ToString("f3");
                    }

                    // Maps channel index i to its text box in the Value column. Only indexes 0 to
                    // 7 have boxes.
                    switch (i)
                    {
                        case 0:
                             m_Val0.Text = SFormat;
                             break;
                        case 1:
                             m_Val1.Text = SFormat;
                             break;
                        case 2:
                             m_Val2.Text = SFormat;
                             break;
                        case 3:
                             m_Val3.Text = SFormat;
                             break;
                        case 4:
                             m_Val4.Text = SFormat;
                             break;
                        case 5:
                             m_Val5.Text = SFormat;
                             break;
                        case 6:
                             m_Val6.Text = SFormat;
                             break;
                        case 7:
                             m_Val7.Text = SFormat;
                             break;
                        default:
                             break;
                    }
                }
                

                //Max
                ret = HTIO_SDK.hart_ReadAllChHLfVal(hPort, iAddr, HISTATE, msg, ichksum, iTimeout);
                // msg is overwritten here with each channel's stored maximum, and the current
                // values from the first call are no longer needed.
                if((ret != 0)&&(ret != HTIO_SDK._UnderInputRange)&&(ret != HTIO_SDK._ExceedInputRange))
                {
                    Show_CmdStatus("Read All AI Hi Float Value NG (ErrCode=" + ret + ")");
                    return;
                }
                
                // Uses the same decimal rules as the current values, written to the Max column.
                for(i=0 ; i < MAX_CHANNEL ; i++)
                {
                    if((dataFormat == 0)&&(msg[i] < 0))
                    {
                        SFormat = msg[i].ToString("f1");
                    }
                    else if((dataFormat == 1)&&(msg[i] < 0))
                    {
                        SFormat = msg[i].ToString("f2");
                    }
                    else
                    {
                        SFormat = msg[i].ToString("f3");
                    }

                    switch (i)
                    {
                        case 0:
                             m_Maxch0.Text = SFormat;
                             break;
                        case 1:
                             m_Maxch1.Text = SFormat;
                             break;
                        case 2:
                             m_Maxch2.Text = SFormat;
                             break;
                        case 3:
                             m_Maxch3.Text = SFormat;
                             break;
                        case 4:
                             m_Maxch4.Text = SFormat;
                             break;
                        case 5:
                             m_Maxch5.Text = SFormat;
                             break;
                        case 6:
                             m_Maxch6.Text = SFormat;
                             break;
                        case 7:
                             m_Maxch7.Text = SFormat;
                             break;
                        default:
                             break;
                    }
                }

                //Min
                ret = HTIO_SDK.hart_ReadAllChHLfVal(hPort, iAddr, LOSTATE, msg, ichksum, iTimeout);
                // msg is overwritten again, this time with each channel's stored minimum.
                if((ret != 0)&&(ret != HTIO_SDK._UnderInputRange)&&(ret != HTIO_SDK._ExceedInputRange))
                {
                    Show_CmdStatus("Read All AI Low Float Value NG (ErrCode=" + ret + ")");
                    return;
                }
                
                for(i = 0 ; i < MAX_CHANNEL ; i++)
                {
                    if((dataFormat == 0)&&(msg[i] < 0))
                    {
                        SFormat = msg[i].ToString("f1");
                    }
                    else if((dataFormat == 1)&&(msg[i] < 0))
                    {
                        SFormat = msg[i].ToString("f2");
                    }
                    else
                    {
                        SFormat = msg[i].ToString("f3");
                    }

                    switch (i)
                    {
                        case 0:
                             m_Minch0.Text = SFormat;
                             break;
                        case 1:
                             m_Minch1.Text = SFormat;
                             break;
                        case 2:
                             m_Minch2.Text = SFormat;
                             break;
                        case 3:
                             m_Minch3.Text = SFormat;
                             break;
                        case 4:
                             m_Minch4.Text = SFormat;
                             break;
                        case 5:
                             m_Minch5.Text = SFormat;
                             break;
                        case 6:
                             m_Minch6.Text = SFormat;
                             break;
                        case 7:
                             m_Minch7.Text = SFormat;
                             break;
                        default:
                             break;
                    }
                }
                
                // Reached only after the current, maximum and minimum calls have all passed.
                Show_CmdStatus("Read All AI Float Value OK");
            }
            else
            {
                // The hex path runs the same three-step sequence with UInt16 arrays and the
                // ...hVal calls.
                ret = HTIO_SDK.hart_ReadAllhVal(hPort, iAddr, msg2, ichksum, iTimeout);
                if((ret != 0)&&(ret != HTIO_SDK._UnderInputRange)&&(ret != HTIO_SDK._ExceedInputRange))
                {
                    Show_CmdStatus("Read All AI Hex Value NG (ErrCode=" + ret + ")");
                    return;
                }
                
                for(i=0 ; i < MAX_CHANNEL ; i++)
                {
                    // Each raw 16-bit value is shown as four hex digits, for example 4096 becomes
                    // "1000".
                    SFormat = msg2[i].ToString("X04");

                    switch (i)
                    {
                        case 0:
                             m_Val0.Text = SFormat;
                             break;
                        case 1:
                             m_Val1.Text = SFormat;
                             break;
                        case 2:
                             m_Val2.Text = SFormat;
                             break;
                        case 3:
                             m_Val3.Text = SFormat;
                             break;
                        case 4:
                             m_Val4.Text = SFormat;
                             break;
                        case 5:
                             m_Val5.Text = SFormat;
                             break;
                        case 6:
                             m_Val6.Text = SFormat;
                             break;
                        case 7:
                             m_Val7.Text = SFormat;
                             break;
                        default:
                             break;
                    }
                }

                //Max
                ret = HTIO_SDK.hart_ReadAllChHLhVal(hPort, iAddr, HISTATE, msg2, ichksum, iTimeout);
                // Replaces msg2 with the stored maxima, in the same order as the float path.
                if((ret != 0)&&(ret != HTIO_SDK._UnderInputRange)&&(ret != HTIO_SDK._ExceedInputRange))
                {
                    Show_CmdStatus("Read All AI Hi Hex Value NG (ErrCode=" + ret + ")");
                    return;
                }
                
                for (i = 0; i < MAX_CHANNEL; i++)
                {
                    SFormat = msg2[i].ToString("X04");

                    switch (i)
                    {
                        case 0:
                             m_Maxch0.Text = SFormat;
                             break;
                        case 1:
                             m_Maxch1.Text = SFormat;
                             break;
                        case 2:
                             m_Maxch2.Text = SFormat;
                             break;
                        case 3:
                             m_Maxch3.Text = SFormat;
                             break;
                        case 4:
                             m_Maxch4.Text = SFormat;
                             break;
                        case 5:
                             m_Maxch5.Text = SFormat;
                             break;
                        case 6:
                             m_Maxch6.Text = SFormat;
                             break;
                        case 7:
                             m_Maxch7.Text = SFormat;
                             break;
                        default:
                             break;
                    }
                }

                //Min
                ret = HTIO_SDK.hart_ReadAllChHLhVal(hPort, iAddr, LOSTATE, msg2, ichksum, iTimeout);
                // Replaces msg2 with the stored minima.
                if((ret != 0)&&(ret != HTIO_SDK._UnderInputRange)&&(ret != HTIO_SDK._ExceedInputRange))
                {
                    Show_CmdStatus("Read All AI Low Hex Value NG (ErrCode=" + ret + ")");
                    return;
                }
                
                for (i = 0; i < MAX_CHANNEL; i++)
                {
                    SFormat = msg2[i].ToString("X04");

                    switch (i)
                    {
                        case 0:
                             m_Minch0.Text = SFormat;
                             break;
                        case 1:
                             m_Minch1.Text = SFormat;
                             break;
                        case 2:
                             m_Minch2.Text = SFormat;
                             break;
                        case 3:
                             m_Minch3.Text = SFormat;
                             break;
                        case 4:
                             m_Minch4.Text = SFormat;
                             break;
                        case 5:
                             m_Minch5.Text = SFormat;
                             break;
                        case 6:
                             m_Minch6.Text = SFormat;
                             break;
                        case 7:
                             m_Minch7.Text = SFormat;
                             break;
                        default:
                             break;
                    }
                }

                Show_CmdStatus("Read All AI Hex Value OK");
            }
        }

        /// <summary>
        /// Clears the stored maxima first, then the minima. Unlike the read handlers, any nonzero
        /// code counts as failure here. If the max clear fails, the min clear is not attempted and
        /// no boxes are emptied.
        /// </summary>
        private void btn_Clear_Click(object sender, System.EventArgs e)
        {
            ret = HTIO_SDK.hart_ClrAllChHLVal(hPort, iAddr, HISTATE, ichksum, iTimeout);
            if (ret != 0)
            {
                Show_CmdStatus("Clear All Max Value NG !! (ErrCode=" + ret + ")");
                return;
            }

            ret = HTIO_SDK.hart_ClrAllChHLVal(hPort, iAddr, LOSTATE, ichksum, iTimeout);
            if (ret != 0)
            {
                Show_CmdStatus("Clear All Min Value NG !! (ErrCode=" + ret + ")");
                return;
            }
            else
            {
                Show_CmdStatus("Clear All Max/Min Value OK");

                // After both clears succeed, all 24 column boxes are blanked, including the
                // current values. m_SCH keeps its last text.
                m_Minch0.Text = string.Empty;
                m_Minch1.Text = string.Empty;
                m_Minch2.Text = string.Empty;
                m_Minch3.Text = string.Empty;
                m_Minch4.Text = string.Empty;
                m_Minch5.Text = string.Empty;
                m_Minch6.Text = string.Empty;
                m_Minch7.Text = string.Empty;
                m_Maxch0.Text = string.Empty;
                m_Maxch1.Text = string.Empty;
                m_Maxch2.Text = string.Empty;
                m_Maxch3.Text = string.Empty;
                m_Maxch4.Text = string.Empty;
                m_Maxch5.Text = string.Empty;
                m_Maxch6.Text = string.Empty;
                m_Maxch7.Text = string.Empty;
                m_Val0.Text = string.Empty;
                m_Val1.Text = string.Empty;
                m_Val2.Text = string.Empty;
                m_Val3.Text = string.Empty;
                m_Val4.Text = string.Empty;
                m_Val5.Text = string.Empty;
                m_Val6.Text = string.Empty;
                m_Val7.Text = string.Empty;
            }
        }

        private void chk_AutoRead_CheckStateChanged(object sender, System.EventArgs e)
        {
            // The timer runs exactly while AutoRead is checked.
            if(chk_AutoRead.Checked)
               timer1.Enabled = true;
            else
               timer1.Enabled = false;
        }

        /// <summary>
        /// Each tick, every 200 ms, runs the full three-call read. A Windows Forms timer ticks on
        /// the UI thread, so the window waits on each SDK call before the next tick.
        /// </summary>
        private void timer1_Tick(object sender, System.EventArgs e)
        {
            btn_ReadMultiVal_Click(sender, e);
        }
    }
}
