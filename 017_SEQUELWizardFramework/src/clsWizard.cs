/*
 * Wraps a wizard form and relays its close and button events as this class's own public events.
 * Show creates the form, and the WizardForm setter moves those event subscriptions to the new
 * form, unhooking any previous one. LoadPage swaps the page control in the form's panel and makes
 * it the current page. The current page's ButtonsEnabledChange event is hooked, so UpdateButtons
 * copies the page's button states and finish text onto the form. Show must run before LoadPage,
 * UpdateButtons, or a Font read with no font set, because each of these uses WizardForm.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SEQUEL.WizardFramework
{
	public class clsWizard
	{
		#region WizardForm

		private frmWizard _WizardForm;

		internal virtual frmWizard WizardForm {
			get { return _WizardForm; }
			// Unsubscribing from the old form first stops a replaced form from still raising this
			// object's events.
			set {
				if (_WizardForm != null)
				{
					_WizardForm.FormClosing -= frmWizard_FormClosing;
					_WizardForm.cmdCancelClick -= cmdCancel_Click;
					_WizardForm.cmdNextClick -= cmdNext_Click;
					_WizardForm.cmdBackClick -= cmdBack_Click;
					_WizardForm.cmdFinishClick -= cmdFinish_Click;
					_WizardForm.cmdHelpClick -= cmdHelp_Click;
				}

				_WizardForm = value;
				if (_WizardForm != null)
				{
					_WizardForm.FormClosing += frmWizard_FormClosing;
					_WizardForm.cmdCancelClick += cmdCancel_Click;
					_WizardForm.cmdNextClick += cmdNext_Click;
					_WizardForm.cmdBackClick += cmdBack_Click;
					_WizardForm.cmdFinishClick += cmdFinish_Click;
					_WizardForm.cmdHelpClick += cmdHelp_Click;
				}
			}
		}

		#endregion WizardForm

		public event EventHandler WizardCancelled;

		public event FormClosingEventHandler WizardClosing;

		public event EventHandler cmdCancelClick;

		public event EventHandler cmdNextClick;

		public event EventHandler cmdBackClick;

		public event EventHandler cmdHelpClick;

		public event EventHandler cmdFinishClick;

		public clsWizard()
		{
		}

		public void Show()
		{
			WizardForm = new frmWizard();
			// Applies any font assigned through Font before Show was called.
			WizardForm.Font = mvarFont;
		}

		private void frmWizard_FormClosing(object sender, FormClosingEventArgs e)
		{
			// With no subscriber the event is simply dropped; the five button handlers below
			// follow the same pattern.
			if ((WizardClosing != null))
			{
				WizardClosing(sender, e);
			}
		}

		private void cmdCancel_Click(object sender, EventArgs e)
		{
			if ((cmdCancelClick != null))
			{
				cmdCancelClick(sender, e);
			}
		}

		private void cmdNext_Click(object sender, EventArgs e)
		{
			if ((cmdNextClick != null))
			{
				cmdNextClick(sender, e);
			}
		}

		private void cmdBack_Click(object sender, EventArgs e)
		{
			if ((cmdBackClick != null))
			{
				cmdBackClick(sender, e);
			}
		}

		private void cmdFinish_Click(object sender, EventArgs e)
		{
			if ((cmdFinishClick != null))
			{
				cmdFinishClick(sender, e);
			}
		}

		private void cmdHelp_Click(object sender, EventArgs e)
		{
			if ((cmdHelpClick != null))
			{
				cmdHelpClick(sender, e);
			}
		}

		private Font mvarFont;

		public Font Font {
			get {
				// The first read caches the form's font, so later reads return that cached object
				// even if the form's font changes afterwards.
				if (mvarFont == null)
				{
					mvarFont = WizardForm.Font;
				}

				return mvarFont;
			}
			set {
				mvarFont = value;
			}
		}

		public Form WizardFormRef {
			get { return WizardForm; }
		}

		#region currentWizardPage

		private IWizardPage _mvarCurrentWizardPage;

		// Variable to hold property value

		private IWizardPage mvarCurrentWizardPage {
			get { return _mvarCurrentWizardPage; }
			// Only the page held here drives button updates; the previous page's handler is
			// removed before the swap.
			set {
				// Associate events to the IWizardPage object
				if (_mvarCurrentWizardPage != null)
				{
					_mvarCurrentWizardPage.ButtonsEnabledChange -= mvarCurrentWizardPage_ButtonsEnabledChange;
				}

				_mvarCurrentWizardPage = value;
				if (_mvarCurrentWizardPage != null)
				{
					_mvarCurrentWizardPage.ButtonsEnabledChange += mvarCurrentWizardPage_ButtonsEnabledChange;
				}
			}
		}

		// Return the current wizard page
		public IWizardPage currentWizardPage {
			get { return mvarCurrentWizardPage; }
		}
		#endregion currentWizardPage

		///	<summary>
		/// Show the specified page to the user and hide the old one
		/// </summary>
		///	<param name="wizPage">
		/// The control of the page to show
		/// </param>
		public object LoadPage(ref System.Windows.Forms.Control wizPage)
		{
			//Remove the old page from its parent, virtually unloading the control
			if (currentWizardPage != null)
			{
				// The old page leaves the panel before the new one is added, so only one page is
				// shown at a time.
				currentWizardPage.Remove();
			}

			//Set the current page
			mvarCurrentWizardPage = (IWizardPage)wizPage;

			//Add the new page to the wizard display panel
			WizardForm.pnlWizard.Controls.Add(wizPage);
			// The control must also implement IWizardPage, since it was cast to that above;
			// docking makes it fill the panel.
			wizPage.Dock = DockStyle.Fill;

			//Refresh the wizard to force a redraw
			WizardForm.Refresh();
			// Button states are read now because the page's event only reports later changes.
			UpdateButtons();
			WizardForm.BringToFront();
			// Always returns a boxed true.
			return true;
		}

		private void mvarCurrentWizardPage_ButtonsEnabledChange()
		{
			UpdateButtons();
		}

		private void UpdateButtons()
		{
			// With no page loaded, the buttons keep their current state.
			if ((currentWizardPage != null))
			{
				WizardForm.cmdBack.Enabled = currentWizardPage.BackButtonEnabled;
				WizardForm.cmdNext.Enabled = currentWizardPage.NextButtonEnabled;
				WizardForm.cmdFinish.Enabled = currentWizardPage.FinishButtonEnabled;
				WizardForm.cmdFinish.Text = currentWizardPage.FinishButtonText;
			}
		}
	}
}
