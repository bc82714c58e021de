/*
 * Checks, with the wizard form shown, that clsWizard relays a click on the form's Next button with
 * the button as sender, and that loading a second page replaces the first in pnlWizard. It also
 * checks that Back, Next, Finish and the Finish text then follow the new page's properties. Both
 * tests show the wrapper, then its form, before acting, and close the form at the end.
 */
using System.Linq;
using System.Windows.Forms;
using SEQUEL.WizardFramework;
using Xunit;

namespace SEQUELWizardFramework.Tests
{
    // Runs under xvfb: the wizard form is shown, as 005's template wizard shows it.
    public class ClsWizardTests
    {
        // A page as 005's ctl01..ctl07 are: a UserControl that disposes itself when removed.
        private class Page : UserControl, IWizardPage
        {
            public event IWizardPage.ButtonsEnabledChangeEventHandler ButtonsEnabledChange;
            public bool NextButtonEnabled { get; set; }
            public bool BackButtonEnabled { get; set; }
            public bool FinishButtonEnabled { get; set; }
            public string FinishButtonText { get; set; }
            /// <summary>
            /// Disposing a control also takes it out of its parent's controls, so a replaced page
            /// leaves the panel.
            /// </summary>
            public bool Remove() { Dispose(); return true; }
            public bool OkToMoveNext => true;
            public bool OkToMovePrevious => true;
            public bool OkToFinish => true;
            public string OkToCancel => "";
        }

        private static Button FormButton(clsWizard wizard, string name)
        {
            // Find searches nested controls as well, and indexing the first match throws if no
            // control has that name.
            return (Button)wizard.WizardFormRef.Controls.Find(name, true)[0];
        }

        [Fact]
        public void ClickOnNextIsRelayedAsCmdNextClick()
        {
            var wizard = new clsWizard();
            wizard.Show();
            wizard.WizardFormRef.Show();
            object sender = null;
            var clicks = 0;
            wizard.cmdNextClick += (s, e) => { sender = s; clicks++; };

            FormButton(wizard, "cmdNext").PerformClick();

            Assert.Equal(1, clicks);
            Assert.Same(FormButton(wizard, "cmdNext"), sender);
            wizard.WizardFormRef.Close();
        }

        [Fact]
        public void LoadPageHoldsOnePageWithTheButtonsItEnables()
        {
            var wizard = new clsWizard();
            wizard.Show();
            wizard.WizardFormRef.Show();
            var first = new Page { NextButtonEnabled = true, FinishButtonText = "Finish" };
            var second = new Page { BackButtonEnabled = true, FinishButtonEnabled = true, FinishButtonText = "Done" };
            Control page = first;
            // LoadPage takes a Control by ref, so the variable is typed Control and reassigned
            // before the second load.
            wizard.LoadPage(ref page);
            page = second;

            wizard.LoadPage(ref page);

            var panel = wizard.WizardFormRef.Controls.Find("pnlWizard", true)[0];
            Assert.Same(second, Assert.Single(panel.Controls.Cast<Control>()));
            Assert.Same(second, wizard.currentWizardPage);
            Assert.True(FormButton(wizard, "cmdBack").Enabled);
            // Next is off because the second page leaves NextButtonEnabled false, even though the
            // first page set it.
            Assert.False(FormButton(wizard, "cmdNext").Enabled);
            Assert.True(FormButton(wizard, "cmdFinish").Enabled);
            Assert.Equal("Done", FormButton(wizard, "cmdFinish").Text);
            wizard.WizardFormRef.Close();
        }
    }
}
