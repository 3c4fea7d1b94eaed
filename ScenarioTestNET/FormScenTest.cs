/*
 * Lets a user pick a scenario file, run it through a ZenviTor NetScenario and show the outcome as
 * text. The open button only fills the path box. The execute button reads that box, builds the
 * scenario from the path, then writes either the error status or the scenario's name, type and
 * each captured result into the read-only results box.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using ZenviTor;


namespace ScenarioTestNET
{
	public class FormScenTest : System.Windows.Forms.Form
	{
		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.Windows.Forms.TextBox textScenFile;
		private System.Windows.Forms.GroupBox groupScenario;
		private System.Windows.Forms.Label labelScenFile;
		private System.Windows.Forms.Button buttonExec;
		private System.Windows.Forms.Button buttonOpen;
		private System.Windows.Forms.TextBox textResults;
		private System.Windows.Forms.Label labelResults;

		private System.ComponentModel.IContainer components;

		public FormScenTest()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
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
			this.components = new System.ComponentModel.Container();
			this.textScenFile = new System.Windows.Forms.TextBox();
			this.groupScenario = new System.Windows.Forms.GroupBox();
			this.buttonOpen = new System.Windows.Forms.Button();
			this.buttonExec = new System.Windows.Forms.Button();
			this.labelScenFile = new System.Windows.Forms.Label();
			this.textResults = new System.Windows.Forms.TextBox();
			this.labelResults = new System.Windows.Forms.Label();
			this.groupScenario.SuspendLayout();
			this.SuspendLayout();
			// 
			// textScenFile
			// 
			this.textScenFile.Location = new System.Drawing.Point(120, 28);
			this.textScenFile.Name = "textScenFile";
			this.textScenFile.Size = new System.Drawing.Size(380, 22);
			this.textScenFile.TabIndex = 0;
			this.textScenFile.Text = "";
			// 
			// groupScenario
			// 
			this.groupScenario.Controls.AddRange(new System.Windows.Forms.Control[] {
																						this.labelResults,
																						this.textResults,
																						this.buttonOpen,
																						this.buttonExec,
																						this.labelScenFile,
																						this.textScenFile});
			this.groupScenario.Location = new System.Drawing.Point(8, 4);
			this.groupScenario.Name = "groupScenario";
			this.groupScenario.Size = new System.Drawing.Size(544, 320);
			this.groupScenario.TabIndex = 1;
			this.groupScenario.TabStop = false;
			this.groupScenario.Text = "Scenario";
			// 
			// buttonOpen
			// 
			this.buttonOpen.Location = new System.Drawing.Point(504, 28);
			this.buttonOpen.Name = "buttonOpen";
			this.buttonOpen.Size = new System.Drawing.Size(28, 23);
			this.buttonOpen.TabIndex = 3;
			this.buttonOpen.Text = "...";
			this.buttonOpen.Click += new System.EventHandler(this.buttonOpen_Click);
			// 
			// buttonExec
			// 
			this.buttonExec.Location = new System.Drawing.Point(344, 60);
			this.buttonExec.Name = "buttonExec";
			this.buttonExec.Size = new System.Drawing.Size(152, 28);
			this.buttonExec.TabIndex = 2;
			this.buttonExec.Text = "Execute Scenario";
			this.buttonExec.Click += new System.EventHandler(this.buttonExec_Click);
			// 
			// labelScenFile
			// 
			this.labelScenFile.Location = new System.Drawing.Point(12, 28);
			this.labelScenFile.Name = "labelScenFile";
			this.labelScenFile.Size = new System.Drawing.Size(100, 24);
			this.labelScenFile.TabIndex = 1;
			this.labelScenFile.Text = "Scenario file";
			this.labelScenFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// textResults
			// 
			this.textResults.AutoSize = false;
			this.textResults.Location = new System.Drawing.Point(8, 124);
			this.textResults.Multiline = true;
			this.textResults.Name = "textResults";
			this.textResults.ReadOnly = true;
			this.textResults.Size = new System.Drawing.Size(524, 184);
			this.textResults.TabIndex = 4;
			this.textResults.Text = "";
			this.textResults.ScrollBars = System.Windows.Forms.ScrollBars.Both;
			// 
			// labelResults
			// 
			this.labelResults.Location = new System.Drawing.Point(8, 96);
			this.labelResults.Name = "labelResults";
			this.labelResults.Size = new System.Drawing.Size(124, 16);
			this.labelResults.TabIndex = 5;
			this.labelResults.Text = "Results";
			// 
			// FormScenTest
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(6, 15);
			this.ClientSize = new System.Drawing.Size(560, 330);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.groupScenario});
			this.Name = "FormScenTest";
			this.Text = "Scenario Test .NET";
			this.groupScenario.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.EnableVisualStyles();
			Application.Run(new FormScenTest());
		}

		private void buttonOpen_Click(object sender, System.EventArgs e)
		{
			OpenFileDialog dlg = new OpenFileDialog();
			dlg.Filter = "Text Capture Scenario files (*.tcs)|*.tcs";
			dlg.FilterIndex = 1;
			if (dlg.ShowDialog() == DialogResult.OK)
			{
				textScenFile.Text = dlg.FileName;
			}
			// The dialog is disposed whether or not the user confirmed a file.
			dlg.Dispose();

		}

		private void buttonExec_Click(object sender, System.EventArgs e)
		{
			// Clearing first means an early return leaves no output from a previous run.
			textResults.Text = "";
			// Only an empty path is rejected here; a path to a missing file still reaches the
			// scenario constructor.
			if (textScenFile.Text.Length == 0)
			{
				MessageBox.Show("Please select scenario file!");
				return;
			}
			ZenviTor.NetScenario scen = new ZenviTor.NetScenario(textScenFile.Text);
			// Any non-zero Status is shown as its number, and nothing else is read from the
			// scenario.
			if (scen.Status != 0)
			{
				textResults.Text = "Scenario execution error: " + scen.Status.ToString();
				return;
			}
			string results = "Scenario=" + scen.pName + "\r\n";
			results += "Scenario Type=" + scen.pType + "\r\n";
			results += "Captured Text:\r\n";
			// Each result adds a name line and a text line, so two results give four lines after
			// the header.
			for (int i=0; i<scen.GetResultsCount(); i++)
			{
				ZenviTor.NetScenarioText text = scen.GetResult(i);
				results += text.pName + ":\r\n";
				results += text.pText + "\r\n";
			}
			textResults.Text = results;
		}
	}
}
