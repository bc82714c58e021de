namespace SEQUEL.WizardFramework
{
	/// <summary>
	/// A page (a UserControl) that clsWizard.LoadPage shows in the wizard's panel. The page tells
	/// which buttons it enables and raises ButtonsEnabledChange when that changes.
	/// </summary>
	public interface IWizardPage
	{
		delegate void ButtonsEnabledChangeEventHandler();

		event ButtonsEnabledChangeEventHandler ButtonsEnabledChange;

		bool NextButtonEnabled { get; set; }

		bool BackButtonEnabled { get; set; }

		bool FinishButtonEnabled { get; set; }

		string FinishButtonText { get; set; }

		/// <summary>Takes the page off the wizard's panel.</summary>
		bool Remove();

		bool OkToMoveNext { get; }

		bool OkToMovePrevious { get; }

		bool OkToFinish { get; }

		/// <summary>A question to confirm cancelling, or "" when the wizard may close without one.</summary>
		string OkToCancel { get; }
	}
}
