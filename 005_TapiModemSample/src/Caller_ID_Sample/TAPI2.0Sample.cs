/*
 * A Windows Forms window hosts a caller ID ActiveX control and drives TAPI phone lines through it.
 * On load it initializes TAPI and fills the combo box with one device name per line, so a combo
 * position equals a line index. Each button copies the selected position into the control's
 * LineIndex before acting, or passes it in directly. OFF closes the line and shuts TAPI down, and
 * sets tapiShutDown so that the next ON re-initializes before opening. Control events and button
 * results are appended to the results box with a timestamp.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.CompilerServices;

namespace Caller_ID_Sample
{
	public class frmMain : System.Windows.Forms.Form
    {
        internal System.Windows.Forms.Label lblCallerNumberVal;
        internal System.Windows.Forms.Label lblCallerNameVal;
        internal System.Windows.Forms.Label lblCallerNumber;
        internal System.Windows.Forms.Label lblCallerName;
        internal System.Windows.Forms.Button cmdAnswer;
        internal System.Windows.Forms.Button cmdDrop;
        internal System.Windows.Forms.Button cmdOff;
        internal System.Windows.Forms.Button cmdOn;
        internal System.Windows.Forms.TextBox txtResults;
        internal System.Windows.Forms.ComboBox Combo1;
        internal System.Windows.Forms.Button cmdConfig;
        internal System.Windows.Forms.Label lblResults;
        internal System.Windows.Forms.Button cmdLocInfo;
        internal System.Windows.Forms.Button cmdLineInfo;
        internal System.Windows.Forms.Button cmdLocProp;
        private System.Windows.Forms.GroupBox groupBox1;
        /// <summary>
        /// Every TAPI call and event in this form goes through this control. Its LineIndex property
        /// picks the line that later calls act on.
        /// </summary>
        private AxCaller_ID_ActiveX.AxcCallerID axcCallerID1;
		private System.ComponentModel.Container components = null;
		// Set by OFF, whose LineShutdown ends the TAPI session that ON opens the line in.
		private bool tapiShutDown = false;
			
		//is to realize this class singleton mode
		protected static frmMain _InstancePtr = null;
		/// <summary>
		/// Only the first frmMain built becomes the shared instance; later instances leave
		/// _InstancePtr unchanged.
		/// </summary>
		public frmMain() : base()
		{
			//This call is required by the Windows Form Designer.
			InitializeComponent();

			//The singleton establishes a non-null value
			if (_InstancePtr == null)
				_InstancePtr = this;
		}

		/// <summary>
		/// Because Main constructs the form first, this normally returns that running window; it
		/// creates a new form only if none exists yet.
		/// </summary>
		public static frmMain InstancePtr
		{
			get
			{
				frmMain result;
				//If realized
				if (_InstancePtr != null)
				{
					//Exported
					result = _InstancePtr;
				}
				//otherwise
				else
				{
					//initialize
					result = new frmMain();
					_InstancePtr = result;
				}
				return result;
			}
		}

		// When a user creates a new class of Form form, it will automatically invoke form collection to add Dispose to release the resources.
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if ((components != null))
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		//The Windows Form Designer may be used to edit this procedure. 
		//The code editor shouldn't be used to edit it
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmMain));
			this.lblCallerNumberVal = new System.Windows.Forms.Label();
			this.lblCallerNameVal = new System.Windows.Forms.Label();
			this.lblCallerNumber = new System.Windows.Forms.Label();
			this.lblCallerName = new System.Windows.Forms.Label();
			this.cmdAnswer = new System.Windows.Forms.Button();
			this.cmdDrop = new System.Windows.Forms.Button();
			this.cmdOff = new System.Windows.Forms.Button();
			this.cmdOn = new System.Windows.Forms.Button();
			this.txtResults = new System.Windows.Forms.TextBox();
			this.Combo1 = new System.Windows.Forms.ComboBox();
			this.cmdConfig = new System.Windows.Forms.Button();
			this.lblResults = new System.Windows.Forms.Label();
			this.cmdLocInfo = new System.Windows.Forms.Button();
			this.cmdLineInfo = new System.Windows.Forms.Button();
			this.cmdLocProp = new System.Windows.Forms.Button();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.axcCallerID1 = new AxCaller_ID_ActiveX.AxcCallerID();
			this.groupBox1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize) this.axcCallerID1).BeginInit();
			this.SuspendLayout();
			// 
			// lblCallerNumberVal
			// 
			this.lblCallerNumberVal.Font = new System.Drawing.Font("Tahoma", 12.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((Byte) (177)));
			this.lblCallerNumberVal.Location = new System.Drawing.Point(184, 168);
			this.lblCallerNumberVal.Name = "lblCallerNumberVal";
			this.lblCallerNumberVal.Size = new System.Drawing.Size(128, 16);
			this.lblCallerNumberVal.TabIndex = 32;
			this.lblCallerNumberVal.Text = "UNKNOW";

			// 
			// lblCallerNameVal
			// 
			this.lblCallerNameVal.Font = new System.Drawing.Font("Tahoma", 12.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((Byte) (177)));
			this.lblCallerNameVal.Location = new System.Drawing.Point(184, 136);
			this.lblCallerNameVal.Name = "lblCallerNameVal";
			this.lblCallerNameVal.Size = new System.Drawing.Size(128, 16);
			this.lblCallerNameVal.TabIndex = 31;
			this.lblCallerNameVal.Text = "UNKNOW";

			// 
			// lblCallerNumber
			// 
			this.lblCallerNumber.Font = new System.Drawing.Font("Tahoma", 12.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((Byte) (177)));
			this.lblCallerNumber.Location = new System.Drawing.Point(32, 168);
			this.lblCallerNumber.Name = "lblCallerNumber";
			this.lblCallerNumber.Size = new System.Drawing.Size(136, 24);
			this.lblCallerNumber.TabIndex = 30;
			this.lblCallerNumber.Text = "Caller Number:";

			// 
			// lblCallerName
			// 
			this.lblCallerName.Font = new System.Drawing.Font("Tahoma", 12.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((Byte) (177)));
			this.lblCallerName.Location = new System.Drawing.Point(32, 136);
			this.lblCallerName.Name = "lblCallerName";
			this.lblCallerName.Size = new System.Drawing.Size(128, 16);
			this.lblCallerName.TabIndex = 29;
			this.lblCallerName.Text = "Caller Name:";

			// 
			// cmdAnswer
			// 
			this.cmdAnswer.Location = new System.Drawing.Point(344, 96);
			this.cmdAnswer.Name = "cmdAnswer";
			this.cmdAnswer.Size = new System.Drawing.Size(72, 20);
			this.cmdAnswer.TabIndex = 28;
			this.cmdAnswer.Text = "Answer";
			this.cmdAnswer.Click += new System.EventHandler(this.cmdAnswer_Click);

			// 
			// cmdDrop
			// 
			this.cmdDrop.Location = new System.Drawing.Point(424, 96);
			this.cmdDrop.Name = "cmdDrop";
			this.cmdDrop.Size = new System.Drawing.Size(72, 20);
			this.cmdDrop.TabIndex = 27;
			this.cmdDrop.Text = "Drop";
			this.cmdDrop.Click += new System.EventHandler(this.cmdDrop_Click);

			// 
			// cmdOff
			// 
			this.cmdOff.Location = new System.Drawing.Point(104, 96);
			this.cmdOff.Name = "cmdOff";
			this.cmdOff.Size = new System.Drawing.Size(72, 20);
			this.cmdOff.TabIndex = 26;
			this.cmdOff.Text = "OFF";
			this.cmdOff.Click += new System.EventHandler(this.cmdOff_Click);

			// 
			// cmdOn
			// 
			this.cmdOn.Location = new System.Drawing.Point(24, 96);
			this.cmdOn.Name = "cmdOn";
			this.cmdOn.Size = new System.Drawing.Size(72, 20);
			this.cmdOn.TabIndex = 23;
			this.cmdOn.Text = "ON";
			this.cmdOn.Click += new System.EventHandler(this.cmdOn_Click);

			// 
			// txtResults
			// 
			this.txtResults.Location = new System.Drawing.Point(8, 272);
			this.txtResults.Multiline = true;
			this.txtResults.Name = "txtResults";
			this.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			this.txtResults.Size = new System.Drawing.Size(504, 144);
			this.txtResults.TabIndex = 25;
			this.txtResults.Text = "";

			// 
			// Combo1
			// 
			this.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.Combo1.Location = new System.Drawing.Point(24, 64);
			this.Combo1.Name = "Combo1";
			this.Combo1.Size = new System.Drawing.Size(472, 21);
			this.Combo1.TabIndex = 22;
			
			// 
			// cmdConfig
			// 
			this.cmdConfig.Location = new System.Drawing.Point(384, 40);
			this.cmdConfig.Name = "cmdConfig";
			this.cmdConfig.Size = new System.Drawing.Size(112, 20);
			this.cmdConfig.TabIndex = 21;
			this.cmdConfig.Text = "Config";
			this.cmdConfig.Click += new System.EventHandler(this.cmdConfig_Click);

			// 
			// lblResults
			// 
			this.lblResults.Location = new System.Drawing.Point(8, 248);
			this.lblResults.Name = "lblResults";
			this.lblResults.Size = new System.Drawing.Size(64, 16);
			this.lblResults.TabIndex = 24;
			this.lblResults.Text = "Results:";

			// 
			// cmdLocInfo
			// 
			this.cmdLocInfo.Location = new System.Drawing.Point(264, 40);
			this.cmdLocInfo.Name = "cmdLocInfo";
			this.cmdLocInfo.Size = new System.Drawing.Size(112, 20);
			this.cmdLocInfo.TabIndex = 20;
			this.cmdLocInfo.Text = "Local Information";
			this.cmdLocInfo.Click += new System.EventHandler(this.cmdLocInfo_Click);

			// 
			// cmdLineInfo
			// 
			this.cmdLineInfo.Location = new System.Drawing.Point(144, 40);
			this.cmdLineInfo.Name = "cmdLineInfo";
			this.cmdLineInfo.Size = new System.Drawing.Size(112, 20);
			this.cmdLineInfo.TabIndex = 19;
			this.cmdLineInfo.Text = "Line Info";
			this.cmdLineInfo.Click += new System.EventHandler(this.cmdLineInfo_Click);

			// 
			// cmdLocProp
			// 
			this.cmdLocProp.Location = new System.Drawing.Point(24, 40);
			this.cmdLocProp.Name = "cmdLocProp";
			this.cmdLocProp.Size = new System.Drawing.Size(112, 20);
			this.cmdLocProp.TabIndex = 18;
			this.cmdLocProp.Text = "Local Properties";
			this.cmdLocProp.Click += new System.EventHandler(this.cmdLocProp_Click);

			// 
			// groupBox1
			// 
			this.groupBox1.Controls.Add(this.axcCallerID1);
			this.groupBox1.Location = new System.Drawing.Point(8, 16);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new System.Drawing.Size(504, 216);
			this.groupBox1.TabIndex = 33;
			this.groupBox1.TabStop = false;
			this.groupBox1.Text = "groupBox1";
			// 
			// axcCallerID1
			// 
			this.axcCallerID1.ContainingControl = this;
			this.axcCallerID1.Enabled = true;
			this.axcCallerID1.Location = new System.Drawing.Point(408, 176);
			this.axcCallerID1.Name = "axcCallerID1";
			this.axcCallerID1.OcxState = ((System.Windows.Forms.AxHost.State) (resources.GetObject("axcCallerID1.OcxState")));
			this.axcCallerID1.Size = new System.Drawing.Size(40, 40);
			this.axcCallerID1.TabIndex = 0;
			this.axcCallerID1.Idle += new System.EventHandler(this.axcCallerID1_Idle);
			this.axcCallerID1.Disconnected += new System.EventHandler(this.axcCallerID1_Disconnected);
			this.axcCallerID1.CallerID += new AxCaller_ID_ActiveX.__cCallerID_CallerIDEventHandler(this.axcCallerID1_CallerID);
			this.axcCallerID1.Connected += new System.EventHandler(this.axcCallerID1_Connected);
			this.axcCallerID1.Ring += new AxCaller_ID_ActiveX.__cCallerID_RingEventHandler(this.axcCallerID1_Ring);
			this.axcCallerID1.IncomingCall += new System.EventHandler(this.axcCallerID1_IncomingCall);
			this.axcCallerID1.ProcNumber += new AxCaller_ID_ActiveX.__cCallerID_ProcNumberEventHandler(this.axcCallerID1_ProcNumber);
			// 
			// frmMain
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.BackColor = System.Drawing.SystemColors.Control;
			this.ClientSize = new System.Drawing.Size(522, 424);
			this.Controls.Add(this.lblCallerNumberVal);
			this.Controls.Add(this.lblCallerNameVal);
			this.Controls.Add(this.lblCallerNumber);
			this.Controls.Add(this.lblCallerName);
			this.Controls.Add(this.cmdAnswer);
			this.Controls.Add(this.cmdDrop);
			this.Controls.Add(this.cmdOff);
			this.Controls.Add(this.cmdOn);
			this.Controls.Add(this.txtResults);
			this.Controls.Add(this.Combo1);
			this.Controls.Add(this.cmdConfig);
			this.Controls.Add(this.lblResults);
			this.Controls.Add(this.cmdLocInfo);
			this.Controls.Add(this.cmdLineInfo);
			this.Controls.Add(this.cmdLocProp);
			this.Controls.Add(this.groupBox1);
			this.ForeColor = System.Drawing.SystemColors.ControlText;
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmMain";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "TAPI Caller ID ActiveX General Sample 1.0";
			this.Load += new System.EventHandler(this.frmMain_Load);
			this.groupBox1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize) this.axcCallerID1).EndInit();
			this.ResumeLayout(false);

		}

		/// <summary>
		/// Single-threaded apartment is required to host a COM ActiveX control on a Windows Forms
		/// window.
		/// </summary>
		[STAThread]
		private static void Main()
		{
			Application.Run(new frmMain());
		}

		/// <summary>
		/// If LineInitialize fails, the handler returns with the combo empty, so SelectedIndex
		/// stays -1 for every later button.
		/// </summary>
		private void frmMain_Load(object sender, System.EventArgs e)
		{
			// Load form to initialize
			int tapiErr;
			int numOfLine;string devName = "";
			int i;
			// One structure is reused for all lines; each LineGetDevDetails call overwrites it
			// before its name is read.
			Caller_ID_ActiveX.LineDevCap dev = new Caller_ID_ActiveX.LineDevCap();
			axcCallerID1.Init("Trial Mode.");

			tapiErr = axcCallerID1.LineInitialize();
			if (tapiErr != 0)
			{
                MessageBox.Show("Can't Init Tapi:" + axcCallerID1.GetTapiStrError(tapiErr));
				return;
			}

			// Initialize successful, query the number of available TAPI lines
			numOfLine = axcCallerID1.NumOfLines() - 1;
			// NumOfLines minus one is the last index, so 3 lines give indices 0, 1 and 2, added in
			// that order. After the loop, LineIndex is left on the last line until a button sets
			// it again.
			for (i = 0; i <= numOfLine; i++)
			{
				axcCallerID1.LineIndex = i;
				axcCallerID1.LineGetDevDetails(ref dev);
				devName = dev.DeviceName;
				Combo1.Items.Add(devName);
			}
			// Selecting item 0 only when a device exists avoids an out-of-range selection when
			// there are no lines.
			if (Combo1.Items.Count > 0)
				Combo1.SelectedIndex = 0;
		}

		private void cmdLocProp_Click(System.Object sender, System.EventArgs e)
		{
			// Click the command button to query the local properties of TAPI
			axcCallerID1.LineTranslateDialog();
		}

		/// <summary>
		/// "hh" is a 12-hour clock with no AM/PM marker, so 01:05 and 13:05 both print as 01:05:00.
		/// </summary>
		private string Now()
		{
			// Get system time
			return System.DateTime.Now.ToString("hh:mm:ss");
		}

		/// <summary>
		/// Any nonzero flag reads as "True", so 1 and -1 both print "True".
		/// </summary>
		private string sTrueOrFalse(short iVal)
		{
			if (iVal == 0)
			{
				return "False";
			}
			else
			{
				return "True";
			}
		}

		/// <summary>
		/// Unlike the other handlers, this one replaces the results text instead of appending to
		/// it.
		/// </summary>
		private void cmdLineInfo_Click(System.Object sender, System.EventArgs e)
		{
			// Query the properties of the current TAPI line
			Caller_ID_ActiveX.LineDevCap dev;
			
			dev = new Caller_ID_ActiveX.LineDevCap();

			// With nothing selected, -1 is passed on as the line index.
			axcCallerID1.LineIndex = Combo1.SelectedIndex;
			axcCallerID1.LineGetDevDetails(ref dev);

			txtResults.Text = Now() + ":\r\nDevice Name:" + dev.DeviceName + "\r\nTapi Capability: " +
			                  sTrueOrFalse(dev.TapiCapability) + "\r\nMax Rate: " + dev.MaxRate +
			                  "\r\nSupport Monitor Digits: " + sTrueOrFalse(dev.MonitorDigits) +
			                  "\r\nSupport Generate Digits: " +
			                  sTrueOrFalse(dev.GenerateDigits) + "\r\nData Mode:" + sTrueOrFalse(dev.MediaDatamodem) + "\r\nInteractivevoice:" + sTrueOrFalse(dev.MediaInteractivevoice) + "\r\nAuto Voice:" +
			                  sTrueOrFalse(dev.MediaAutomatedvoice) + "\r\nIsOpened:" + axcCallerID1.IsLineOpen() + "\r\nIsConnected:" + axcCallerID1.LineIsConnected() + "\r\n";
		}

		private void cmdLocInfo_Click(System.Object sender, System.EventArgs e)
		{
			// The local area code when user obtains the user dials
			txtResults.Text = txtResults.Text + "Local country Code:" + axcCallerID1.GetCountryCode() + "\r\n";
			txtResults.Text = txtResults.Text + "Local city Code:" + axcCallerID1.GetCityCode() + "\r\n";
		}

		private void cmdConfig_Click(System.Object sender, System.EventArgs e)
		{
			// The line position is passed directly as an argument here, so LineIndex is left
			// unchanged.
			int res = axcCallerID1.LineConfigDialog(Combo1.SelectedIndex);
			if (res != 0)
				txtResults.Text = txtResults.Text + axcCallerID1.GetTapiStrError(res) + "\r\n";
		}

		private void cmdOn_Click(System.Object sender, System.EventArgs e)
		{
			// Click the command button to open port.
			// Due to different one can open the port only after TAPI device is selected
			axcCallerID1.LineIndex = Combo1.SelectedIndex;
			// The flag is cleared only when re-initialization returns 0. After a failed attempt it
			// stays set, so the next ON tries LineInitialize again.
			if (tapiShutDown)
				tapiShutDown = axcCallerID1.LineInitialize() != 0;
            // The line is opened with owner privilege and data-modem media mode; a nonzero return
            // is an error code.
            int res = axcCallerID1.LineOpen(Caller_ID_ActiveX.LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER, Caller_ID_ActiveX.LINEMEDIAMODE.LINEMEDIAMODE_DATAMODEM);
			if (res != 0)
			{
                txtResults.Text = txtResults.Text + Now() + ":Error open:" + Combo1.Text + " (" + axcCallerID1.GetTapiStrError(res) + ") Try to open with LINEMEDIAMODE_DATAMODEM parameter.\r\n";
			}
			else
			{
				txtResults.Text = txtResults.Text + Now() + ":LineOpen " + Combo1.Text + " success.\r\n";
			}
		}

		/// <summary>
		/// The close result is only reported. Shutdown runs even if the close failed.
		/// </summary>
		private void cmdOff_Click(System.Object sender, System.EventArgs e)
		{
			// Click the command button to release the port
			int res = axcCallerID1.LineClose();
			if (res != 0)
			{
				txtResults.Text = txtResults.Text + Now() + ":LineClose Error:" + Combo1.Text + " (" + axcCallerID1.GetTapiStrError(res) + ")\r\n";
			}
			else
			{
				txtResults.Text = txtResults.Text + Now() + ":Close " + Combo1.Text + " is success.\r\n";
			}
			res = axcCallerID1.LineShutdown();
			// The flag is set whether or not shutdown succeeds, so the next ON always
			// re-initializes.
			tapiShutDown = true;
			if (res != 0)
			{
				txtResults.Text = txtResults.Text + Now() + ":LineShutdown Error:" + Combo1.Text + " (" + axcCallerID1.GetTapiStrError(res) + ")\r\n";
			}
			else
			{
				txtResults.Text = txtResults.Text + Now() + ":Shutdown " + Combo1.Text + " is success.\r\n";
			}
		}

		private void cmdAnswer_Click(System.Object sender, System.EventArgs e)
		{
			// Click the command button to pick up the phone
			int r = axcCallerID1.LineAnswer();
			// Only negative results count as errors here; 0 and any positive value are reported as
			// success.
			if (r < 0)
			{
				txtResults.Text = txtResults.Text + Now() + "::LineAnswer Error:" + Combo1.Text + " (" + axcCallerID1.GetTapiStrError(r) + ")\r\n";
			}
			else
			{
				txtResults.Text = txtResults.Text + Now() + "::LineAnswer:Success.\r\n";
			}
		}

		private void cmdDrop_Click(System.Object sender, System.EventArgs e)
		{
			// Click the command button to hung up the phone
			int r = axcCallerID1.LineDrop();
			// This check works the other way from Answer: only positive results count as success.
			// Zero or negative is shown as a raw number, without GetTapiStrError.
			if (r > 0)
			{
				txtResults.Text = txtResults.Text + Now() + "::LineDrop:Success.\r\n";
			}
			else
			{
				txtResults.Text = txtResults.Text + Now() + "::LineDrop Error:" + r + "\r\n";
			}
		}

		/// <summary>
		/// Besides logging, the labels are updated and keep the last caller's values until the next
		/// CallerID event.
		/// </summary>
		private void axcCallerID1_CallerID(object sender, AxCaller_ID_ActiveX.__cCallerID_CallerIDEvent e)
		{
			//Implement the chaining caller id 
			txtResults.Text = txtResults.Text + Now() + ":Caller name:" + e.callerName + " Caller number:" + e.callerNumber + " in line index: " + axcCallerID1.LineIndex + "\r\n";
			lblCallerNameVal.Text = e.callerName;
			lblCallerNumberVal.Text = e.callerNumber;
		}

		/// <summary>
		/// Like the other event handlers, this reports whatever LineIndex holds when the event
		/// fires, which is the index last assigned by Load, Line Info or ON.
		/// </summary>
		private void axcCallerID1_Connected(object sender, System.EventArgs e)
		{
			//Implementation call connect event
			txtResults.Text = txtResults.Text + Now() + ":The call in line index:" + axcCallerID1.LineIndex + " is connected\r\n";
		}

		private void axcCallerID1_Disconnected(object sender, System.EventArgs e)
		{
			//Carried out when the call is disconnected
			txtResults.Text = txtResults.Text + Now() + ":Disconnected call in line index:" + axcCallerID1.LineIndex + "\r\n";
		}

		private void axcCallerID1_Idle(object sender, System.EventArgs e)
		{
			//the implementation call free event
			txtResults.Text = txtResults.Text + Now() + ":Idel call in line index:" + axcCallerID1.LineIndex + "\r\n";
		}

		private void axcCallerID1_IncomingCall(object sender, System.EventArgs e)
		{
			//Carried out when the call is coming
			txtResults.Text = txtResults.Text + Now() + ":Incoming call in line index:" + axcCallerID1.LineIndex + "\r\n";
		}

		/// <summary>
		/// ringNumber comes from the event arguments and is printed as given.
		/// </summary>
		private void axcCallerID1_Ring(object sender, AxCaller_ID_ActiveX.__cCallerID_RingEvent e)
		{
			//Implement call the ring event
			txtResults.Text = txtResults.Text + Now() + ":Ring:" + e.ringNumber + "  Line index:" + axcCallerID1.LineIndex + "\r\n";
		}

		private void axcCallerID1_ProcNumber(object sender, AxCaller_ID_ActiveX.__cCallerID_ProcNumberEvent e)
		{
			//Number processing events
			txtResults.Text = txtResults.Text + Now() + axcCallerID1.LineIndex + " From process number" + e.procNumber + e.resultNumber + "\r\n";
		}
    }
}
