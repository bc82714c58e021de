using System;
using System.Windows.Forms;

namespace SEQUEL.WizardFramework
{
	/// <summary>
	/// The wizard window: pnlWizard holds the current page, and the clicks of the Back, Next,
	/// Finish, Cancel and Help buttons are raised as the cmd*Click events that clsWizard relays.
	/// </summary>
	public partial class frmWizard : Form
	{
		public event EventHandler cmdBackClick;

		public event EventHandler cmdNextClick;

		public event EventHandler cmdFinishClick;

		public event EventHandler cmdCancelClick;

		public event EventHandler cmdHelpClick;

		public frmWizard()
		{
			InitializeComponent();
			cmdBack.Click += (sender, e) => cmdBackClick?.Invoke(sender, e);
			cmdNext.Click += (sender, e) => cmdNextClick?.Invoke(sender, e);
			cmdFinish.Click += (sender, e) => cmdFinishClick?.Invoke(sender, e);
			cmdCancel.Click += (sender, e) => cmdCancelClick?.Invoke(sender, e);
			cmdHelp.Click += (sender, e) => cmdHelpClick?.Invoke(sender, e);
		}
	}
}
