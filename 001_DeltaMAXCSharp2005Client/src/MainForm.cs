/*
 * Gives a Windows Forms front end to a DeltaMAX.Patch object. It either builds a diff file from a
 * source and a target file, or rebuilds a target from a source and a diff. The constructor creates
 * one Patch, routes its Progress and Message events to the progress bar and output box, and
 * records its starting options. UpdateOptions copies options from the library into the controls on
 * load and after Restore Defaults, and from the controls back into the library at the start of
 * each Encode or Decode. Encode and Decode run inside their click handlers, and Abort only sets
 * the Patch's Cancelled flag.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using DeltaMAX;

namespace DeltaMAXCSharp2005Client
{
	public class MainForm : Form
	{
        /// <summary>
        /// The one library instance shared by every handler. The controls are filled from its
        /// option properties and written back into them.
        /// </summary>
        private DeltaMAX.Patch delta_max;

        /// <summary>
        /// Defaults used by Restore Defaults: the options the library starts with, kept by the
        /// constructor.
        /// </summary>
        private int m_nDefault_MemoryMax;
        private int m_nDefault_MemoryMaxPercent;
        private int m_nDefault_FreeMemoryMinimum;
        private int m_nDefault_LowMemMode;
        private int m_nDefault_FootprintSize;
        private bool m_bDefault_AutoIncreateFootprint;
        private bool m_bDefault_EnableMultipass;
        private int m_nDefault_MultiPassThreshold;
        private int m_nDefault_MultiPassAdditionalPasses;

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Button btnEncode;
        private System.Windows.Forms.TextBox txtOutput;
        private System.Windows.Forms.ProgressBar ProgressBar;
        private System.Windows.Forms.TextBox DiffFile;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox TargetFile;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox SourceFile;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.NumericUpDown numericMaxMemPct;
        private System.Windows.Forms.GroupBox groupOptions;
        private System.Windows.Forms.Label lblMaxMemoryMB;
        private System.Windows.Forms.NumericUpDown numericMaxMemMB;
        private System.Windows.Forms.Label lblMaxMemPct;
        private System.Windows.Forms.Label lblMinMemory;
        private System.Windows.Forms.NumericUpDown numericMinMemoryFree;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.ComboBox comboLowMemMode;
        private System.Windows.Forms.ComboBox comboFootprintSize;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.CheckBox checkAutoincreaseFootprintSize;
        private System.Windows.Forms.CheckBox checkEnableMultipass;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.NumericUpDown numericMultipassThresholdSeconds;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.NumericUpDown numericMaxAdditionalPasses;
        private System.Windows.Forms.Button btnRestoreDefaults;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.Button btnDecode;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Button btnAbort;

        /// <summary>
        /// Runs before Load, so the defaults captured here are the same values MainForm_Load later
        /// copies into the controls.
        /// </summary>
        public MainForm()
        {
            InitializeComponent();

            delta_max = new DeltaMAX.Patch();
            delta_max.Progress += DeltaMAX_OnProgress;
            delta_max.Message += DeltaMAX_OnMessage;

            // Keep the options the dll returns when first initialized for Restore Defaults
            m_nDefault_MemoryMax = delta_max.MemoryMax;
            m_nDefault_MemoryMaxPercent = delta_max.MemoryMaxPercent;
            m_nDefault_FreeMemoryMinimum = delta_max.FreeMemoryMin;
            m_nDefault_LowMemMode = delta_max.LowMemMode;
            m_nDefault_FootprintSize = delta_max.FootprintSize;
            m_bDefault_AutoIncreateFootprint = delta_max.AutoIncreaseFootprintSize;
            m_bDefault_EnableMultipass = delta_max.EnableMultiPass;
            m_nDefault_MultiPassThreshold = delta_max.MultiPassThreshold;
            m_nDefault_MultiPassAdditionalPasses = delta_max.MultiPassMaxAdditionalPasses;
        }

        /// <summary>
        /// The controls keep their designer values until this point, when the library's values
        /// replace them.
        /// </summary>
        private void MainForm_Load(object sender, EventArgs e)
        {
            //Set the form to its default state
            UpdateOptions(true);
            btnAbort.Enabled = false;
        }

        private void DeltaMAX_OnProgress(double dPctComplete)
        {
            // Continuously updates the progress bar
            ProgressBar.Value =	(int)dPctComplete;
            // Encode and Decode are called directly from the click handlers on the UI thread. If
            // the library raises this event during those calls, DoEvents lets the form repaint and
            // lets an Abort click be handled before the call returns.
            Application.DoEvents();
        }

        private void DeltaMAX_OnMessage(int nMessage)
        {
            //Print the in-process message from DeltaMAX
            string strMessage = delta_max.GetMessageString(nMessage);
            AddLineToOutputWindow(strMessage);
            Application.DoEvents();
        }

        // Print a line and follow it with a new line
        private void AddLineToOutputWindow(string strText)
        {
            // A multiline TextBox needs "\r\n" to start a new line.
            txtOutput.Text += (strText + "\r\n");

			// Scrolls the box to view added text
			txtOutput.SelectionStart = txtOutput.Text.Length;
			txtOutput.ScrollToCaret();
        }

        //Update App's UI with the settings from the DLL or
        //Update the DLL with the User's settings. True = DLL -> App
        private void UpdateOptions(bool DataToControl)
        {
            if (DataToControl)
            {
                // A NumericUpDown throws ArgumentOutOfRangeException when given a value outside
                // its Minimum and Maximum. The library values must fit the designer ranges, e.g.
                // percent 1 to 100 and Max Memory 0 to 4000.
                numericMaxMemPct.Value =       delta_max.MemoryMaxPercent;
                numericMaxMemMB.Value =        delta_max.MemoryMax;
                numericMinMemoryFree.Value =   delta_max.FreeMemoryMin;
                // The library value is used directly as the list position. For footprint, 0
                // selects "Automatic", 1 selects "8 bytes" and so on, so reordering the combo
                // items changes what each value means.
                comboLowMemMode.SelectedIndex =    delta_max.LowMemMode;
                comboFootprintSize.SelectedIndex = delta_max.FootprintSize;
                checkAutoincreaseFootprintSize.Checked = 
                                delta_max.AutoIncreaseFootprintSize;
                checkEnableMultipass.Checked = 
                                delta_max.EnableMultiPass;
                numericMultipassThresholdSeconds.Value =
                                delta_max.MultiPassThreshold;
                numericMaxAdditionalPasses.Value = 
                                delta_max.MultiPassMaxAdditionalPasses;
                // Setting Checked raises CheckedChanged only when the value actually changes. This
                // explicit call keeps the multipass controls' enabled state right when the box was
                // already in the loaded state.
                UpdateControlStates();
            }
            else  //Update the backend
            {
                // DecimalPlaces is left at its default of 0, so these casts drop no fraction.
                delta_max.MemoryMaxPercent = (int)numericMaxMemPct.Value;
                delta_max.MemoryMax = (int)numericMaxMemMB.Value;
                delta_max.FreeMemoryMin = (int)numericMinMemoryFree.Value;
                // The selected index goes back unchanged, matching the mapping used when loading.
                delta_max.LowMemMode = comboLowMemMode.SelectedIndex;
                delta_max.FootprintSize = comboFootprintSize.SelectedIndex;
                delta_max.AutoIncreaseFootprintSize = 
                                checkAutoincreaseFootprintSize.Checked;
                delta_max.EnableMultiPass = 
                                checkEnableMultipass.Checked;
                delta_max.MultiPassThreshold = 
                                (int)numericMultipassThresholdSeconds.Value;
                delta_max.MultiPassMaxAdditionalPasses =
                                (int)numericMaxAdditionalPasses.Value;
            }
        }

        private void checkEnableMultipass_CheckedChanged(object sender, EventArgs e)
        {
            UpdateControlStates();
        }

        //Enable or disable multipass controls based on Multipass checkbox
        private void UpdateControlStates()
        {
            numericMultipassThresholdSeconds.Enabled = checkEnableMultipass.Checked;
            numericMaxAdditionalPasses.Enabled = checkEnableMultipass.Checked;
        }

        // Restore options to those returned by dll when first initialized
        private void btnRestoreDefaults_Click(object sender, EventArgs e)
        {
        	// These write to the library first, and the controls are then refreshed from it, so
        	// the UI shows whatever the library kept rather than the stored fields.
        	delta_max.MemoryMax = m_nDefault_MemoryMax;
        	delta_max.MemoryMaxPercent = m_nDefault_MemoryMaxPercent;
        	delta_max.FreeMemoryMin = m_nDefault_FreeMemoryMinimum;
        	delta_max.LowMemMode = m_nDefault_LowMemMode;
        	delta_max.FootprintSize = m_nDefault_FootprintSize;
        	delta_max.AutoIncreaseFootprintSize = m_bDefault_AutoIncreateFootprint;
        	delta_max.EnableMultiPass = m_bDefault_EnableMultipass;
        	delta_max.MultiPassThreshold = m_nDefault_MultiPassThreshold;
        	delta_max.MultiPassMaxAdditionalPasses = m_nDefault_MultiPassAdditionalPasses;

            UpdateOptions(true); //Update UI with reset values
        }

        private void btnEncode_Click(object sender, EventArgs e)
        {
        	// Save options from UI
        	UpdateOptions(false);
			
        	// Start Timer
			DateTime d1=DateTime.Now;

            // Enable and disable buttons
            this.btnAbort.Enabled = true;
            // Disabling these stops a second Encode, Decode or Defaults click from starting
            // another operation while DoEvents pumps messages during this one.
            this.btnEncode.Enabled = this.btnDecode.Enabled = this.btnRestoreDefaults.Enabled = false;
            this.ProgressBar.Value = 0;
            this.txtOutput.Clear();
            // Clears a flag left set by an earlier Abort; otherwise the new run would see it
            // already cancelled.
            delta_max.Cancelled = false;

			// Blocks until the library finishes. A return of 0 means success, and any other value
			// is an error code that GetErrorString turns into text.
			int nRet = delta_max.Encode(this.SourceFile.Text,this.TargetFile.Text, DiffFile.Text);
			
			if (nRet == 0) {
	        	//Stop Timer
				DateTime d2=DateTime.Now;
				// Wall-clock difference; a three-second run prints as "00:00:03" followed by the
				// fraction, e.g. "00:00:03.1250000".
				TimeSpan diff=d2-d1;
				
				AddLineToOutputWindow("");
				AddLineToOutputWindow("Encoding completed successfully!");
				AddLineToOutputWindow("Elapsed time: " + diff.ToString());
			} else {
				AddLineToOutputWindow("");
				AddLineToOutputWindow("Encoding failed: " + delta_max.GetErrorString(nRet));
			}
			// Runs on both success and failure, but an exception from Encode would leave Abort
			// enabled and the other buttons disabled.
			this.btnAbort.Enabled = false;
			this.btnEncode.Enabled = this.btnDecode.Enabled = this.btnRestoreDefaults.Enabled = true;
        }

        private void btnDecode_Click(object sender, EventArgs e)
        {
            // Has to come before Decode so edited options apply to this run.
            UpdateOptions(false); // Save options from UI

            // Start Timer
            DateTime d1 = DateTime.Now;

            // Enable and disable buttons
            this.btnAbort.Enabled = true;
            this.btnEncode.Enabled = this.btnDecode.Enabled = this.btnRestoreDefaults.Enabled = false;
            this.ProgressBar.Value = 0;
            this.txtOutput.Clear();
            delta_max.Cancelled = false;

            // Passes the same three paths in the same order as Encode. The method called, not the
            // argument order, decides which files are read and which is written.
            int nRet = delta_max.Decode(this.SourceFile.Text, this.TargetFile.Text, DiffFile.Text);

            if (nRet == 0)
            {
                //Stop Timer
                DateTime d2 = DateTime.Now;
                TimeSpan diff = d2 - d1;

                AddLineToOutputWindow("");
                AddLineToOutputWindow("Decoding completed successfully!");
                AddLineToOutputWindow("Elapsed time: " + diff.ToString());
            }
            else
            {
                AddLineToOutputWindow("");
                AddLineToOutputWindow("Decoding failed: " + delta_max.GetErrorString(nRet));
            }
            this.btnAbort.Enabled = false;
            this.btnEncode.Enabled = this.btnDecode.Enabled = this.btnRestoreDefaults.Enabled = true;
        }

        // Abort encoding or decoding
        private void btnAbort_Click(object sender, EventArgs e)
        {
            // Takes effect only while an operation is running and DoEvents lets this click
            // through. The library reads the flag, and the click handler still prints the returned
            // result.
            delta_max.Cancelled = true;
        }

        protected override void Dispose(bool disposing)
        {
            // Standard pattern: the container is disposed only on an explicit Dispose, then the
            // base Form releases its own controls.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout. The Minimum and Maximum set here also bound the values UpdateOptions
        /// can load: Min Free 1 to 4000, Max Memory MB 0 to 4000, threshold 1 to 32000 seconds and
        /// passes 1 to 10.
        /// </summary>
        private void InitializeComponent()
        {
            this.btnEncode = new System.Windows.Forms.Button();
            this.txtOutput = new System.Windows.Forms.TextBox();
            this.ProgressBar = new System.Windows.Forms.ProgressBar();
            this.label1 = new System.Windows.Forms.Label();
            this.SourceFile = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.TargetFile = new System.Windows.Forms.TextBox();
            this.label3 = new System.Windows.Forms.Label();
            this.DiffFile = new System.Windows.Forms.TextBox();
            this.numericMaxMemPct = new System.Windows.Forms.NumericUpDown();
            this.groupOptions = new System.Windows.Forms.GroupBox();
            this.lblMinMemory = new System.Windows.Forms.Label();
            this.numericMinMemoryFree = new System.Windows.Forms.NumericUpDown();
            this.lblMaxMemoryMB = new System.Windows.Forms.Label();
            this.numericMaxMemMB = new System.Windows.Forms.NumericUpDown();
            this.lblMaxMemPct = new System.Windows.Forms.Label();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.checkAutoincreaseFootprintSize = new System.Windows.Forms.CheckBox();
            this.comboFootprintSize = new System.Windows.Forms.ComboBox();
            this.label5 = new System.Windows.Forms.Label();
            this.comboLowMemMode = new System.Windows.Forms.ComboBox();
            this.label4 = new System.Windows.Forms.Label();
            this.checkEnableMultipass = new System.Windows.Forms.CheckBox();
            this.label6 = new System.Windows.Forms.Label();
            this.numericMultipassThresholdSeconds = new System.Windows.Forms.NumericUpDown();
            this.label7 = new System.Windows.Forms.Label();
            this.numericMaxAdditionalPasses = new System.Windows.Forms.NumericUpDown();
            this.btnRestoreDefaults = new System.Windows.Forms.Button();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.btnDecode = new System.Windows.Forms.Button();
            this.label8 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.label10 = new System.Windows.Forms.Label();
            this.btnAbort = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.numericMaxMemPct)).BeginInit();
            this.groupOptions.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericMinMemoryFree)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericMaxMemMB)).BeginInit();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericMultipassThresholdSeconds)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericMaxAdditionalPasses)).BeginInit();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnEncode
            // 
            this.btnEncode.Location = new System.Drawing.Point(279, 144);
            this.btnEncode.Name = "btnEncode";
            this.btnEncode.Size = new System.Drawing.Size(76, 23);
            this.btnEncode.TabIndex = 4;
            this.btnEncode.Text = "Encode";
            this.btnEncode.UseVisualStyleBackColor = true;
            this.btnEncode.Click += new System.EventHandler(this.btnEncode_Click);
            // 
            // txtOutput
            // 
            this.txtOutput.BackColor = System.Drawing.SystemColors.ControlLight;
            this.txtOutput.Location = new System.Drawing.Point(6, 42);
            this.txtOutput.Multiline = true;
            this.txtOutput.Name = "txtOutput";
            this.txtOutput.ReadOnly = true;
            this.txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.txtOutput.Size = new System.Drawing.Size(330, 98);
            this.txtOutput.TabIndex = 12;
            // 
            // ProgressBar
            // 
            this.ProgressBar.Location = new System.Drawing.Point(6, 22);
            this.ProgressBar.Name = "ProgressBar";
            this.ProgressBar.Size = new System.Drawing.Size(330, 14);
            this.ProgressBar.TabIndex = 10;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(6, 23);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(44, 13);
            this.label1.TabIndex = 0;
            this.label1.Text = "Source:";
            // 
            // SourceFile
            // 
            this.SourceFile.Location = new System.Drawing.Point(56, 20);
            this.SourceFile.Name = "SourceFile";
            this.SourceFile.Size = new System.Drawing.Size(534, 20);
            this.SourceFile.TabIndex = 1;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(6, 54);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(41, 13);
            this.label2.TabIndex = 2;
            this.label2.Text = "Target:";
            // 
            // TargetFile
            // 
            this.TargetFile.Location = new System.Drawing.Point(56, 54);
            this.TargetFile.Name = "TargetFile";
            this.TargetFile.Size = new System.Drawing.Size(534, 20);
            this.TargetFile.TabIndex = 2;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(6, 85);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(26, 13);
            this.label3.TabIndex = 4;
            this.label3.Text = "Diff:";
            // 
            // DiffFile
            // 
            this.DiffFile.Location = new System.Drawing.Point(56, 85);
            this.DiffFile.Name = "DiffFile";
            this.DiffFile.Size = new System.Drawing.Size(534, 20);
            this.DiffFile.TabIndex = 3;
            // 
            // numericMaxMemPct
            // 
            this.numericMaxMemPct.Location = new System.Drawing.Point(192, 21);
            this.numericMaxMemPct.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numericMaxMemPct.Name = "numericMaxMemPct";
            this.numericMaxMemPct.Size = new System.Drawing.Size(52, 20);
            this.numericMaxMemPct.TabIndex = 1;
            this.numericMaxMemPct.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // groupOptions
            // 
            this.groupOptions.Controls.Add(this.lblMinMemory);
            this.groupOptions.Controls.Add(this.numericMinMemoryFree);
            this.groupOptions.Controls.Add(this.lblMaxMemoryMB);
            this.groupOptions.Controls.Add(this.numericMaxMemMB);
            this.groupOptions.Controls.Add(this.lblMaxMemPct);
            this.groupOptions.Controls.Add(this.numericMaxMemPct);
            this.groupOptions.Location = new System.Drawing.Point(12, 134);
            this.groupOptions.Name = "groupOptions";
            this.groupOptions.Size = new System.Drawing.Size(255, 102);
            this.groupOptions.TabIndex = 2;
            this.groupOptions.TabStop = false;
            this.groupOptions.Text = "Encode/Decode Options";
            // 
            // lblMinMemory
            // 
            this.lblMinMemory.AutoSize = true;
            this.lblMinMemory.Location = new System.Drawing.Point(6, 75);
            this.lblMinMemory.Name = "lblMinMemory";
            this.lblMinMemory.Size = new System.Drawing.Size(161, 13);
            this.lblMinMemory.TabIndex = 7;
            this.lblMinMemory.Text = "Min Memory to Leave Free (MB):";
            // 
            // numericMinMemoryFree
            // 
            this.numericMinMemoryFree.Location = new System.Drawing.Point(192, 73);
            this.numericMinMemoryFree.Maximum = new decimal(new int[] {
            4000,
            0,
            0,
            0});
            this.numericMinMemoryFree.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numericMinMemoryFree.Name = "numericMinMemoryFree";
            this.numericMinMemoryFree.Size = new System.Drawing.Size(52, 20);
            this.numericMinMemoryFree.TabIndex = 3;
            this.numericMinMemoryFree.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // lblMaxMemoryMB
            // 
            this.lblMaxMemoryMB.AutoSize = true;
            this.lblMaxMemoryMB.Location = new System.Drawing.Point(6, 49);
            this.lblMaxMemoryMB.Name = "lblMaxMemoryMB";
            this.lblMaxMemoryMB.Size = new System.Drawing.Size(95, 13);
            this.lblMaxMemoryMB.TabIndex = 5;
            this.lblMaxMemoryMB.Text = "Max Memory (MB):";
            // 
            // numericMaxMemMB
            // 
            this.numericMaxMemMB.Location = new System.Drawing.Point(192, 47);
            this.numericMaxMemMB.Maximum = new decimal(new int[] {
            4000,
            0,
            0,
            0});
            this.numericMaxMemMB.Name = "numericMaxMemMB";
            this.numericMaxMemMB.Size = new System.Drawing.Size(52, 20);
            this.numericMaxMemMB.TabIndex = 2;
            // 
            // lblMaxMemPct
            // 
            this.lblMaxMemPct.AutoSize = true;
            this.lblMaxMemPct.Location = new System.Drawing.Point(6, 23);
            this.lblMaxMemPct.Name = "lblMaxMemPct";
            this.lblMaxMemPct.Size = new System.Drawing.Size(116, 13);
            this.lblMaxMemPct.TabIndex = 3;
            this.lblMaxMemPct.Text = "Max Memory (Percent):";
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.label7);
            this.groupBox1.Controls.Add(this.numericMaxAdditionalPasses);
            this.groupBox1.Controls.Add(this.label6);
            this.groupBox1.Controls.Add(this.numericMultipassThresholdSeconds);
            this.groupBox1.Controls.Add(this.checkEnableMultipass);
            this.groupBox1.Controls.Add(this.checkAutoincreaseFootprintSize);
            this.groupBox1.Controls.Add(this.comboFootprintSize);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.comboLowMemMode);
            this.groupBox1.Controls.Add(this.label4);
            this.groupBox1.Location = new System.Drawing.Point(11, 242);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(256, 178);
            this.groupBox1.TabIndex = 3;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Encode Only Options";
            // 
            // checkAutoincreaseFootprintSize
            // 
            this.checkAutoincreaseFootprintSize.AutoSize = true;
            this.checkAutoincreaseFootprintSize.Location = new System.Drawing.Point(10, 73);
            this.checkAutoincreaseFootprintSize.Name = "checkAutoincreaseFootprintSize";
            this.checkAutoincreaseFootprintSize.Size = new System.Drawing.Size(153, 17);
            this.checkAutoincreaseFootprintSize.TabIndex = 4;
            this.checkAutoincreaseFootprintSize.Text = "Auto-increase footprint size";
            this.checkAutoincreaseFootprintSize.UseVisualStyleBackColor = true;
            // 
            // comboFootprintSize
            // 
            this.comboFootprintSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboFootprintSize.FormattingEnabled = true;
            this.comboFootprintSize.Items.AddRange(new object[] {
            "Automatic",
            "8 bytes",
            "16 bytes",
            "32 bytes",
            "64 bytes",
            "128 bytes",
            "256 bytes",
            "512 bytes",
            "1024 bytes",
            "2048 bytes",
            "4096 bytes",
            "8192 bytes"});
            this.comboFootprintSize.Location = new System.Drawing.Point(113, 46);
            this.comboFootprintSize.Name = "comboFootprintSize";
            this.comboFootprintSize.Size = new System.Drawing.Size(132, 21);
            this.comboFootprintSize.TabIndex = 3;
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(7, 49);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(74, 13);
            this.label5.TabIndex = 2;
            this.label5.Text = "Footprint Size:";
            // 
            // comboLowMemMode
            // 
            this.comboLowMemMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboLowMemMode.FormattingEnabled = true;
            this.comboLowMemMode.Items.AddRange(new object[] {
            "Minimize Diff Size",
            "Maximize Build Speed"});
            this.comboLowMemMode.Location = new System.Drawing.Point(113, 19);
            this.comboLowMemMode.Name = "comboLowMemMode";
            this.comboLowMemMode.Size = new System.Drawing.Size(132, 21);
            this.comboLowMemMode.TabIndex = 1;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(7, 22);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(100, 13);
            this.label4.TabIndex = 0;
            this.label4.Text = "Low Memory Mode:";
            // 
            // checkEnableMultipass
            // 
            this.checkEnableMultipass.AutoSize = true;
            this.checkEnableMultipass.Location = new System.Drawing.Point(10, 94);
            this.checkEnableMultipass.Name = "checkEnableMultipass";
            this.checkEnableMultipass.Size = new System.Drawing.Size(108, 17);
            this.checkEnableMultipass.TabIndex = 5;
            this.checkEnableMultipass.Text = "Enable multi-pass";
            this.checkEnableMultipass.UseVisualStyleBackColor = true;
            this.checkEnableMultipass.CheckedChanged += new System.EventHandler(this.checkEnableMultipass_CheckedChanged);
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(30, 119);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(152, 13);
            this.label6.TabIndex = 9;
            this.label6.Text = "Multi-pass threshold (seconds):";
            // 
            // numericMultipassThresholdSeconds
            // 
            this.numericMultipassThresholdSeconds.Location = new System.Drawing.Point(193, 116);
            this.numericMultipassThresholdSeconds.Maximum = new decimal(new int[] {
            32000,
            0,
            0,
            0});
            this.numericMultipassThresholdSeconds.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numericMultipassThresholdSeconds.Name = "numericMultipassThresholdSeconds";
            this.numericMultipassThresholdSeconds.Size = new System.Drawing.Size(52, 20);
            this.numericMultipassThresholdSeconds.TabIndex = 8;
            this.numericMultipassThresholdSeconds.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(30, 150);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(112, 13);
            this.label7.TabIndex = 11;
            this.label7.Text = "Max additonal passes:";
            // 
            // numericMaxAdditionalPasses
            // 
            this.numericMaxAdditionalPasses.Location = new System.Drawing.Point(193, 146);
            this.numericMaxAdditionalPasses.Maximum = new decimal(new int[] {
            10,
            0,
            0,
            0});
            this.numericMaxAdditionalPasses.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numericMaxAdditionalPasses.Name = "numericMaxAdditionalPasses";
            this.numericMaxAdditionalPasses.Size = new System.Drawing.Size(52, 20);
            this.numericMaxAdditionalPasses.TabIndex = 10;
            this.numericMaxAdditionalPasses.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // btnRestoreDefaults
            // 
            this.btnRestoreDefaults.Location = new System.Drawing.Point(279, 210);
            this.btnRestoreDefaults.Name = "btnRestoreDefaults";
            this.btnRestoreDefaults.Size = new System.Drawing.Size(76, 23);
            this.btnRestoreDefaults.TabIndex = 6;
            this.btnRestoreDefaults.Text = "Defaults";
            this.btnRestoreDefaults.UseVisualStyleBackColor = true;
            this.btnRestoreDefaults.Click += new System.EventHandler(this.btnRestoreDefaults_Click);
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.SourceFile);
            this.groupBox2.Controls.Add(this.label1);
            this.groupBox2.Controls.Add(this.TargetFile);
            this.groupBox2.Controls.Add(this.label2);
            this.groupBox2.Controls.Add(this.DiffFile);
            this.groupBox2.Controls.Add(this.label3);
            this.groupBox2.Location = new System.Drawing.Point(12, 12);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(603, 116);
            this.groupBox2.TabIndex = 1;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Files";
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.btnAbort);
            this.groupBox3.Controls.Add(this.txtOutput);
            this.groupBox3.Controls.Add(this.ProgressBar);
            this.groupBox3.Location = new System.Drawing.Point(273, 242);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(342, 178);
            this.groupBox3.TabIndex = 16;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Operation Status";
            // 
            // btnDecode
            // 
            this.btnDecode.Location = new System.Drawing.Point(279, 177);
            this.btnDecode.Name = "btnDecode";
            this.btnDecode.Size = new System.Drawing.Size(76, 23);
            this.btnDecode.TabIndex = 5;
            this.btnDecode.Text = "Decode";
            this.btnDecode.UseVisualStyleBackColor = true;
            this.btnDecode.Click += new System.EventHandler(this.btnDecode_Click);
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(361, 149);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(206, 13);
            this.label8.TabIndex = 18;
            this.label8.Text = "Create diff file from source file to target file.";
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(361, 182);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(239, 13);
            this.label9.TabIndex = 19;
            this.label9.Text = "Create target file by applying diff file to source file.";
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(361, 214);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(149, 13);
            this.label10.TabIndex = 20;
            this.label10.Text = "Restore all options to defaults.";
            // 
            // btnAbort
            // 
            this.btnAbort.Location = new System.Drawing.Point(136, 146);
            this.btnAbort.Name = "btnAbort";
            this.btnAbort.Size = new System.Drawing.Size(75, 23);
            this.btnAbort.TabIndex = 13;
            this.btnAbort.Text = "Abort";
            this.btnAbort.UseVisualStyleBackColor = true;
            this.btnAbort.Click += new System.EventHandler(this.btnAbort_Click);
            // 
            // MainForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(627, 428);
            this.Controls.Add(this.label10);
            this.Controls.Add(this.label9);
            this.Controls.Add(this.label8);
            this.Controls.Add(this.btnDecode);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.btnRestoreDefaults);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.groupOptions);
            this.Controls.Add(this.btnEncode);
            this.Name = "MainForm";
            this.Text = "DeltaMAX Client Test";
            this.Load += new System.EventHandler(this.MainForm_Load);
            ((System.ComponentModel.ISupportInitialize)(this.numericMaxMemPct)).EndInit();
            this.groupOptions.ResumeLayout(false);
            this.groupOptions.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericMinMemoryFree)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericMaxMemMB)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericMultipassThresholdSeconds)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericMaxAdditionalPasses)).EndInit();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
