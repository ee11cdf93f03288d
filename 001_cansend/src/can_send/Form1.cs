/*
 * Builds the "CAN Send" window. The constructor creates the controls, fills the port list, selects
 * "can2" and the Standard baud option, and disposes the form if setup throws. On load, the device
 * handle is set to -1 and the baud rate to 1000. EnableCtl switches all settings controls on or
 * off together, and two string methods update the status list and the button text.
 */
using System;
using System.Drawing;
using System.Threading;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.Windows.Forms;

namespace can_send
{
	public partial class Form1 : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.ComboBox BaudRate;
		
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.TextBox TimeOut;
		
		private System.Windows.Forms.ListBox ShowStatus;
		private System.Windows.Forms.Button StartStop;
	 	private System.Windows.Forms.RadioButton Synchronous;
		private System.Windows.Forms.RadioButton Asynchronous;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.ComboBox CanPort;
		private System.Windows.Forms.CheckBox RTR;
		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.TextBox BTR1;
		private System.Windows.Forms.TextBox BTR0;
		private System.Windows.Forms.RadioButton Custom;
		private System.Windows.Forms.RadioButton Standard;
		private System.ComponentModel.Container components = null;

		private int m_bRun;

		private bool rtrflag;
		private bool selfflag;

		private unsafe void * hDevice;

		private ThreadStart threadStart;
		private Thread servicethread;


		public Form1()
		{
			bool setupDone = false;
			try 
			{
				//
				// Required for Windows Form Designer support
				//

				InitializeComponent();

				int i; 
				// Runs i from 0 to 254, adding 255 entries "can1" to "can255", so the "can2" set
				// below matches an item of this drop-down list.
				for(i = 0 ; i<255 ; i++)
				{
					String str = "can" + System.Convert.ToString(i + 1); 
					// Fill the list of CAN ports
					CanPort.Items.Add(str); 

				}
				CanPort.Text = "can2";
				Standard.Checked = true;
				setupDone = true;
			}
			finally 
			{
				// If set up did not complete due to an exception, release the form's resources
				if (!setupDone)
				{
					base.Dispose(true);
				}
			}
		}

		private void InitializeComponent()
		{
			this.label1 = new System.Windows.Forms.Label();
			this.BaudRate = new System.Windows.Forms.ComboBox();
			this.label3 = new System.Windows.Forms.Label();
			this.TimeOut = new System.Windows.Forms.TextBox();
			this.ShowStatus = new System.Windows.Forms.ListBox();
			this.StartStop = new System.Windows.Forms.Button();
			this.Synchronous = new System.Windows.Forms.RadioButton();
			this.Asynchronous = new System.Windows.Forms.RadioButton();
			this.label6 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.CanPort = new System.Windows.Forms.ComboBox();
			this.RTR = new System.Windows.Forms.CheckBox();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.label2 = new System.Windows.Forms.Label();
			this.BTR1 = new System.Windows.Forms.TextBox();
			this.BTR0 = new System.Windows.Forms.TextBox();
			this.Custom = new System.Windows.Forms.RadioButton();
			this.Standard = new System.Windows.Forms.RadioButton();
			this.groupBox1.SuspendLayout();
			this.SuspendLayout();
			
label1.AutoSize = true;
label1.Location = new System.Drawing.Point(13, 23);
label1.Name = "label1";
label1.Size = new System.Drawing.Size(51, 13);
label1.TabIndex = 0;
label1.Text = "CAN Port";

BaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
BaudRate.FormattingEnabled = true;
BaudRate.Items.AddRange(new object[] {
"20",
"50",
"100",
"125",
"250",
"500",
"800",
"1000"});
BaudRate.Location = new System.Drawing.Point(137, 9);
BaudRate.Name = "BaudRate";
BaudRate.Size = new System.Drawing.Size(55, 21);
BaudRate.TabIndex = 9;

label3.AutoSize = true;
label3.Location = new System.Drawing.Point(14, 63);
label3.Name = "label3";
label3.Size = new System.Drawing.Size(50, 13);
label3.TabIndex = 5;
label3.Text = "Time Out";

TimeOut.Location = new System.Drawing.Point(15, 79);
TimeOut.MaxLength = 5;
TimeOut.Name = "TimeOut";
TimeOut.Size = new System.Drawing.Size(52, 20);
TimeOut.TabIndex = 2;
TimeOut.Text = "3000";

ShowStatus.FormattingEnabled = true;
ShowStatus.HorizontalScrollbar = true;
ShowStatus.Location = new System.Drawing.Point(110, 20);
ShowStatus.Name = "ShowStatus";
ShowStatus.Size = new System.Drawing.Size(231, 134);
ShowStatus.TabIndex = 9;


StartStop.Location = new System.Drawing.Point(15, 197);
StartStop.Name = "StartStop";
StartStop.Size = new System.Drawing.Size(75, 33);
StartStop.TabIndex = 12;
StartStop.Text = "Start";
StartStop.UseVisualStyleBackColor = true;
StartStop.Click += new System.EventHandler(this.StartStop_Click);

Synchronous.AutoSize = true;
Synchronous.Location = new System.Drawing.Point(15, 155);
Synchronous.Name = "Synchronous";
Synchronous.Size = new System.Drawing.Size(87, 17);
Synchronous.TabIndex = 6;
Synchronous.Text = "Synchronous";
Synchronous.UseVisualStyleBackColor = true;

Asynchronous.AutoSize = true;
Asynchronous.Checked = true;
Asynchronous.Location = new System.Drawing.Point(15, 134);
Asynchronous.Name = "Asynchronous";
Asynchronous.Size = new System.Drawing.Size(92, 17);
Asynchronous.TabIndex = 5;
Asynchronous.TabStop = true;
Asynchronous.Text = "Asynchronous";
Asynchronous.UseVisualStyleBackColor = true;

label6.Location = new System.Drawing.Point(12, 236);
label6.Name = "label6";
label6.Size = new System.Drawing.Size(324, 47);
label6.TabIndex = 15;
label6.Text = "In the CAN port box you can enter the name of the CAN port you have installed,such as can1. In other boxes you can use the default value or enter a new value.";

label4.AutoSize = true;
label4.Location = new System.Drawing.Point(198, 17);
label4.Name = "label4";
label4.Size = new System.Drawing.Size(14, 13);
label4.TabIndex = 16;
label4.Text = "K";

label5.AutoSize = true;
label5.Location = new System.Drawing.Point(68, 82);
label5.Name = "label5";
label5.Size = new System.Drawing.Size(20, 13);
label5.TabIndex = 17;
label5.Text = "ms";

CanPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
CanPort.FormattingEnabled = true;
CanPort.Location = new System.Drawing.Point(16, 39);
CanPort.Name = "CanPort";
CanPort.Size = new System.Drawing.Size(54, 21);
CanPort.TabIndex = 1;

RTR.AutoSize = true;
RTR.Location = new System.Drawing.Point(16, 105);
RTR.Name = "RTR";
RTR.Size = new System.Drawing.Size(49, 17);
RTR.TabIndex = 3;
RTR.Text = "RTR";
RTR.UseVisualStyleBackColor = true;

groupBox1.Controls.Add(this.label2);
groupBox1.Controls.Add(this.BTR1);
groupBox1.Controls.Add(this.BTR0);
groupBox1.Controls.Add(this.Custom);
groupBox1.Controls.Add(this.Standard);
groupBox1.Controls.Add(this.BaudRate);
groupBox1.Controls.Add(this.label4);
groupBox1.Location = new System.Drawing.Point(110, 161);
groupBox1.Name = "groupBox1";
groupBox1.Size = new System.Drawing.Size(230, 69);
groupBox1.TabIndex = 20;
groupBox1.TabStop = false;
groupBox1.Text = "Baud Rate";

label2.AutoSize = true;
label2.Location = new System.Drawing.Point(194, 43);
label2.Name = "label2";
label2.Size = new System.Drawing.Size(24, 13);
label2.TabIndex = 18;
label2.Text = "hex";

BTR1.Location = new System.Drawing.Point(164, 38);
BTR1.Name = "BTR1";
BTR1.Size = new System.Drawing.Size(21, 20);
BTR1.TabIndex = 11;
BTR1.Text = "1c";

BTR0.Location = new System.Drawing.Point(137, 38);
BTR0.Name = "BTR0";
BTR0.Size = new System.Drawing.Size(21, 20);
BTR0.TabIndex = 10;
BTR0.Text = "3";

Custom.AutoSize = true;
Custom.Location = new System.Drawing.Point(8, 39);
Custom.Name = "Custom";
Custom.Size = new System.Drawing.Size(106, 17);
Custom.TabIndex = 8;
Custom.TabStop = true;
Custom.Text = "Custom BTR[0,1]";
Custom.UseVisualStyleBackColor = true;

Standard.AutoSize = true;
Standard.Location = new System.Drawing.Point(8, 16);
Standard.Name = "Standard";
Standard.Size = new System.Drawing.Size(68, 17);
Standard.TabIndex = 7;
Standard.TabStop = true;
Standard.Text = "Standard";
Standard.UseVisualStyleBackColor = true;


this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
this.ClientSize = new System.Drawing.Size(348, 284);
this.Controls.Add(this.groupBox1);
this.Controls.Add(this.RTR);
this.Controls.Add(this.CanPort);
this.Controls.Add(this.label5);
this.Controls.Add(this.label6);
this.Controls.Add(this.Asynchronous);
this.Controls.Add(this.Synchronous);
this.Controls.Add(this.StartStop);
this.Controls.Add(this.ShowStatus);
this.Controls.Add(this.TimeOut);
this.Controls.Add(this.label3);
this.Controls.Add(this.label1);
this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
this.Name = "Form1";
this.Text = "CAN Send";
this.Load += new System.EventHandler(this.Form1_Load);
this.groupBox1.ResumeLayout(false);
this.groupBox1.PerformLayout();
this.ResumeLayout(false);
this.PerformLayout();

		}
			 


		private unsafe void Form1_Load(object sender, System.EventArgs e)
		{
			// The handle is set to -1 cast to a pointer.
			this.hDevice = (void*) (-1);
		

			// Selects the last item, since a DropDownList picks the entry whose text matches.
			this.BaudRate.Text="1000";
		}


		/// <summary>
		/// StartStop and ShowStatus are not included, so the button stays clickable while the
		/// settings are locked.
		/// </summary>
		private void EnableCtl(bool enable)
		{
			this.CanPort.Enabled = enable;
			this.TimeOut.Enabled = enable;
			this.Asynchronous.Enabled = enable;
			this.Synchronous.Enabled = enable ;
			this.Standard.Enabled = enable;
			this.Custom.Enabled = enable;
			this.BaudRate.Enabled = enable;
			this.BTR0.Enabled = enable;
			this.BTR1.Enabled = enable;
			this.RTR.Enabled = enable;
		}

		private delegate void myDelegate ( String aString );

		private void ListDelegate( String aString )
		{
			// The newest entry goes to the top. When the count reaches 100000 the list is cleared
			// completely, not trimmed.
			this.ShowStatus.Items.Insert(0,aString);
			if(this.ShowStatus.Items.Count >= 100000){
		   		this.ShowStatus.Items.Clear();
		   	}
		}

		private void ButtonDelegate( String aString )
		{
			this.StartStop.Text = aString;
		}

		protected override void Dispose( bool disposing )
		{
			// When disposing, base.Dispose(true) runs in finally even if en() throws; otherwise
			// only base.Dispose(false) runs.
			if( disposing )
			try{
				en();
			}
			finally{
				base.Dispose(true);
			}
			else base.Dispose(false);
		}
}
}
