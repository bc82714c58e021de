// Stands in for the control arrays of Microsoft.VisualBasic.Compatibility.VB6 (LabelArray, TextBoxArray, ...).
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    public class LabelArray : BaseControlArray
    {
        public LabelArray() { }
        public LabelArray(IContainer Container) : base(Container) { }
        public Label this[short Index] { get { return (Label)BaseGetItem(Index); } }
        public short GetIndex(Label o) { return BaseGetIndex(o); }
        public void SetIndex(Label o, short Index) { BaseSetIndex(o, Index, false); }
        protected override Type GetControlInstanceType() { return typeof(Label); }
        /// <summary>
        /// HookUpControlEvents is empty in this stub, so a LabelArray relays no events of its
        /// labels; the public LabelArray raises events such as Click with the clicked label as
        /// sender.
        /// </summary>
        protected override void HookUpControlEvents(object o) { }
    }

    public class ButtonArray : BaseControlArray
    {
        public ButtonArray() { }
        public ButtonArray(IContainer Container) : base(Container) { }
        public Button this[short Index] { get { return (Button)BaseGetItem(Index); } }
        public short GetIndex(Button o) { return BaseGetIndex(o); }
        public void SetIndex(Button o, short Index) { BaseSetIndex(o, Index, false); }
        protected override Type GetControlInstanceType() { return typeof(Button); }
        /// <summary>
        /// Empty here too, so no Click or other button event reaches the array, while the public
        /// ButtonArray raises Click and the other button events for each of its elements.
        /// </summary>
        protected override void HookUpControlEvents(object o) { }
    }

    public class CheckBoxArray : BaseControlArray
    {
        public CheckBoxArray() { }
        public CheckBoxArray(IContainer Container) : base(Container) { }
        public CheckBox this[short Index] { get { return (CheckBox)BaseGetItem(Index); } }
        public short GetIndex(CheckBox o) { return BaseGetIndex(o); }
        public void SetIndex(CheckBox o, short Index) { BaseSetIndex(o, Index, false); }
        protected override Type GetControlInstanceType() { return typeof(CheckBox); }
        /// <summary>
        /// Empty in this stub, so the array raises nothing when one of its boxes is clicked; the
        /// public CheckBoxArray relays its check boxes' events, Click among them.
        /// </summary>
        protected override void HookUpControlEvents(object o) { }
    }

    public class RadioButtonArray : BaseControlArray
    {
        public event EventHandler CheckedChanged;

        public RadioButtonArray() { }
        public RadioButtonArray(IContainer Container) : base(Container) { }
        public RadioButton this[short Index] { get { return (RadioButton)BaseGetItem(Index); } }
        public short GetIndex(RadioButton o) { return BaseGetIndex(o); }
        public void SetIndex(RadioButton o, short Index) { BaseSetIndex(o, Index, false); }
        protected override Type GetControlInstanceType() { return typeof(RadioButton); }

        protected override void HookUpControlEvents(object o)
        {
            RadioButton c = (RadioButton)o;
            c.CheckedChanged -= OnCheckedChanged;
            c.CheckedChanged += OnCheckedChanged;
        }

        private void OnCheckedChanged(object sender, EventArgs e) { if (CheckedChanged != null) CheckedChanged(sender, e); }
    }

    public class PictureBoxArray : BaseControlArray
    {
        public event EventHandler Click;

        public PictureBoxArray() { }
        public PictureBoxArray(IContainer Container) : base(Container) { }
        public PictureBox this[short Index] { get { return (PictureBox)BaseGetItem(Index); } }
        public short GetIndex(PictureBox o) { return BaseGetIndex(o); }
        public void SetIndex(PictureBox o, short Index) { BaseSetIndex(o, Index, false); }
        protected override Type GetControlInstanceType() { return typeof(PictureBox); }

        protected override void HookUpControlEvents(object o)
        {
            PictureBox c = (PictureBox)o;
            c.Click -= OnClick;
            c.Click += OnClick;
        }

        private void OnClick(object sender, EventArgs e) { if (Click != null) Click(sender, e); }
    }

    public class TextBoxArray : BaseControlArray
    {
        public event EventHandler TextChanged;
        public event EventHandler Enter;
        public event KeyPressEventHandler KeyPress;
        public event EventHandler Leave;
        public event CancelEventHandler Validating;

        public TextBoxArray() { }
        public TextBoxArray(IContainer Container) : base(Container) { }
        public TextBox this[short Index] { get { return (TextBox)BaseGetItem(Index); } }
        public short GetIndex(TextBox o) { return BaseGetIndex(o); }
        public void SetIndex(TextBox o, short Index) { BaseSetIndex(o, Index, false); }
        protected override Type GetControlInstanceType() { return typeof(TextBox); }

        protected override void HookUpControlEvents(object o)
        {
            TextBox c = (TextBox)o;
            c.TextChanged -= OnTextChanged; c.TextChanged += OnTextChanged;
            c.Enter -= OnEnter; c.Enter += OnEnter;
            c.KeyPress -= OnKeyPress; c.KeyPress += OnKeyPress;
            c.Leave -= OnLeave; c.Leave += OnLeave;
            c.Validating -= OnValidating; c.Validating += OnValidating;
        }

        private void OnTextChanged(object sender, EventArgs e) { if (TextChanged != null) TextChanged(sender, e); }
        private void OnEnter(object sender, EventArgs e) { if (Enter != null) Enter(sender, e); }
        private void OnKeyPress(object sender, KeyPressEventArgs e) { if (KeyPress != null) KeyPress(sender, e); }
        private void OnLeave(object sender, EventArgs e) { if (Leave != null) Leave(sender, e); }
        private void OnValidating(object sender, CancelEventArgs e) { if (Validating != null) Validating(sender, e); }
    }

    public class ComboBoxArray : BaseControlArray
    {
        public event EventHandler DropDown;
        public event EventHandler DropDownClosed;
        public event KeyPressEventHandler KeyPress;
        public event EventHandler SelectedIndexChanged;
        public event EventHandler TextChanged;
        public event EventHandler Leave;

        public ComboBoxArray() { }
        public ComboBoxArray(IContainer Container) : base(Container) { }
        public ComboBox this[short Index] { get { return (ComboBox)BaseGetItem(Index); } }
        public short GetIndex(ComboBox o) { return BaseGetIndex(o); }
        public void SetIndex(ComboBox o, short Index) { BaseSetIndex(o, Index, false); }
        protected override Type GetControlInstanceType() { return typeof(ComboBox); }

        protected override void HookUpControlEvents(object o)
        {
            ComboBox c = (ComboBox)o;
            c.DropDown -= OnDropDown; c.DropDown += OnDropDown;
            c.DropDownClosed -= OnDropDownClosed; c.DropDownClosed += OnDropDownClosed;
            c.KeyPress -= OnKeyPress; c.KeyPress += OnKeyPress;
            c.SelectedIndexChanged -= OnSelectedIndexChanged; c.SelectedIndexChanged += OnSelectedIndexChanged;
            c.TextChanged -= OnTextChanged; c.TextChanged += OnTextChanged;
            c.Leave -= OnLeave; c.Leave += OnLeave;
        }

        private void OnDropDown(object sender, EventArgs e) { if (DropDown != null) DropDown(sender, e); }
        private void OnDropDownClosed(object sender, EventArgs e) { if (DropDownClosed != null) DropDownClosed(sender, e); }
        private void OnKeyPress(object sender, KeyPressEventArgs e) { if (KeyPress != null) KeyPress(sender, e); }
        private void OnSelectedIndexChanged(object sender, EventArgs e) { if (SelectedIndexChanged != null) SelectedIndexChanged(sender, e); }
        private void OnTextChanged(object sender, EventArgs e) { if (TextChanged != null) TextChanged(sender, e); }
        private void OnLeave(object sender, EventArgs e) { if (Leave != null) Leave(sender, e); }
    }
}
