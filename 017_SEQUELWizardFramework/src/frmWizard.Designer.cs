namespace SEQUEL.WizardFramework
{
	partial class frmWizard
	{
		private System.ComponentModel.IContainer components = null;

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code

		private void InitializeComponent()
		{
			this.pnlWizard = new System.Windows.Forms.Panel();
			this.pnlButtons = new System.Windows.Forms.Panel();
			this.cmdHelp = new System.Windows.Forms.Button();
			this.cmdBack = new System.Windows.Forms.Button();
			this.cmdNext = new System.Windows.Forms.Button();
			this.cmdFinish = new System.Windows.Forms.Button();
			this.cmdCancel = new System.Windows.Forms.Button();
			this.pnlButtons.SuspendLayout();
			this.SuspendLayout();
			//
			// pnlWizard
			//
			this.pnlWizard.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlWizard.Location = new System.Drawing.Point(0, 0);
			this.pnlWizard.Name = "pnlWizard";
			this.pnlWizard.Size = new System.Drawing.Size(624, 401);
			this.pnlWizard.TabIndex = 0;
			//
			// pnlButtons
			//
			this.pnlButtons.Controls.Add(this.cmdHelp);
			this.pnlButtons.Controls.Add(this.cmdBack);
			this.pnlButtons.Controls.Add(this.cmdNext);
			this.pnlButtons.Controls.Add(this.cmdFinish);
			this.pnlButtons.Controls.Add(this.cmdCancel);
			this.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.pnlButtons.Location = new System.Drawing.Point(0, 401);
			this.pnlButtons.Name = "pnlButtons";
			this.pnlButtons.Size = new System.Drawing.Size(624, 40);
			this.pnlButtons.TabIndex = 1;
			//
			// cmdHelp
			//
			this.cmdHelp.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
			this.cmdHelp.Location = new System.Drawing.Point(8, 8);
			this.cmdHelp.Name = "cmdHelp";
			this.cmdHelp.Size = new System.Drawing.Size(75, 23);
			this.cmdHelp.TabIndex = 4;
			this.cmdHelp.Text = "&Help";
			//
			// cmdBack
			//
			this.cmdBack.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this.cmdBack.Location = new System.Drawing.Point(296, 8);
			this.cmdBack.Name = "cmdBack";
			this.cmdBack.Size = new System.Drawing.Size(75, 23);
			this.cmdBack.TabIndex = 0;
			this.cmdBack.Text = "< &Back";
			//
			// cmdNext
			//
			this.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this.cmdNext.Location = new System.Drawing.Point(377, 8);
			this.cmdNext.Name = "cmdNext";
			this.cmdNext.Size = new System.Drawing.Size(75, 23);
			this.cmdNext.TabIndex = 1;
			this.cmdNext.Text = "&Next >";
			//
			// cmdFinish
			//
			this.cmdFinish.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this.cmdFinish.Location = new System.Drawing.Point(458, 8);
			this.cmdFinish.Name = "cmdFinish";
			this.cmdFinish.Size = new System.Drawing.Size(75, 23);
			this.cmdFinish.TabIndex = 2;
			this.cmdFinish.Text = "&Finish";
			//
			// cmdCancel
			//
			this.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this.cmdCancel.Location = new System.Drawing.Point(539, 8);
			this.cmdCancel.Name = "cmdCancel";
			this.cmdCancel.Size = new System.Drawing.Size(75, 23);
			this.cmdCancel.TabIndex = 3;
			this.cmdCancel.Text = "Cancel";
			//
			// frmWizard
			//
			this.ClientSize = new System.Drawing.Size(624, 441);
			this.Controls.Add(this.pnlWizard);
			this.Controls.Add(this.pnlButtons);
			this.Name = "frmWizard";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Wizard";
			this.pnlButtons.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		#endregion

		internal System.Windows.Forms.Panel pnlWizard;
		private System.Windows.Forms.Panel pnlButtons;
		internal System.Windows.Forms.Button cmdHelp;
		internal System.Windows.Forms.Button cmdBack;
		internal System.Windows.Forms.Button cmdNext;
		internal System.Windows.Forms.Button cmdFinish;
		internal System.Windows.Forms.Button cmdCancel;
	}
}
