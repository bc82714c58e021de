/*
 * Wraps a WinForms Button as a dashboard component. The button's enter, paint, resize and move
 * events are passed on through the base class's events. The appearance properties read and write
 * the wrapped button directly, so it holds no second copy of that state. Action and Autorun are
 * plain stored values, and CopyPropertiesFrom fills one button from another.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace SEQUEL.Dashboard.Components
{
    /// <summary>
    /// A button that runs its action through the controller when clicked on a running dashboard.
    /// </summary>
    internal class ActionButton : BaseComponent
    {
        private readonly Button _UiComponent;

        public ActionButton()
        {
            // The button must exist before Text is assigned, because the Text setter writes
            // straight into it and would throw on a null field.
            _UiComponent = new Button();
            _UiComponent.UseVisualStyleBackColor = true;
            Text = "Action";
            // Starts as an empty string rather than null, so a new button can be copied and read
            // without null checks.
            Action = "";

            // This sets the control directly; the base class's visibility flag already starts as
            // true, so both agree.
            UiComponent.Visible = true;
            UiComponent.Enter += Component_Enter;
            UiComponent.Paint += Component_Paint;
            // Resizing and moving both end up in the single ComponentChanged event.
            UiComponent.ClientSizeChanged += Component_Changed;
            UiComponent.LocationChanged += Component_Changed;
        }

        private void Component_Enter(object sender, EventArgs e)
        {
            RaiseEnterEvent(EventArgs.Empty);
        }

        private void Component_Changed(object sender, EventArgs e)
        {
            RaiseComponentChangedEvent(EventArgs.Empty);
        }

        private void Component_Paint(object sender, PaintEventArgs e)
        {
            RaiseComponentPaintedEvent(e);
        }

        #region Properties

        [Category("Appearance")]
        [Description("Text shown on the button")]
        public string Text
        {
            get { return _UiComponent.Text; }
            set { _UiComponent.Text = value; }
        }

        [Category("Appearance")]
        [Description("Button color")]
        public Color BackColor
        {
            get { return _UiComponent.BackColor; }
            set { _UiComponent.BackColor = value; }
        }

        [Category("Appearance")]
        [Description("Text color")]
        public Color ForeColor
        {
            get { return _UiComponent.ForeColor; }
            set { _UiComponent.ForeColor = value; }
        }

        [Category("Appearance")]
        [Description("Text font")]
        public Font Font
        {
            get { return _UiComponent.Font; }
            set { _UiComponent.Font = value; }
        }

        [Category("Action")]
        [Description("Command run when the button is clicked")]
        public string Action { get; set; }

        [Category("Action")]
        [Description("Run the action when the dashboard is opened")]
        public bool Autorun { get; set; }

        /// <summary>
        /// Hidden from the property grid so the raw control is not edited there.
        /// </summary>
        [Browsable(false)]
        public override Control UiComponent
        {
            get { return _UiComponent; }
        }

        #endregion

        /// <summary>
        /// Copies text, colours, font, action and size from btn and places this button at btn's
        /// position shifted by offset.
        /// </summary>
        internal void CopyPropertiesFrom(ActionButton btn, Point offset)
        {
            // Name, Type and Controller are not taken from btn and keep this button's own values.
            Action = btn.Action;
            Autorun = btn.Autorun;
            BackColor = btn.BackColor;
            Font = btn.Font;
            ForeColor = btn.ForeColor;
            Height = btn.Height;
            Text = btn.Text;
            // Goes through the base Visible setter, which updates both the flag and the control.
            Visible = btn.Visible;
            Width = btn.Width;
            // For example, btn at (40, 20) with offset (10, 10) puts this button at (50, 30).
            X = btn.X + offset.X;
            Y = btn.Y + offset.Y;
        }
    }
}
