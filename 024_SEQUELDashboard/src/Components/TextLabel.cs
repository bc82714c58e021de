/*
 * Wraps a WinForms Label as a dashboard component. Each appearance property keeps its own backing
 * field and also pushes the value onto the Label. The Label's Enter, Paint, size and location
 * events are forwarded to the base class's raise methods. The color and font getters fall back to
 * the Label's current values when nothing was set. CopyPropertiesFrom clones another label through
 * these setters and shifts its position by an offset.
 */
#region Using directives

using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;

#endregion

namespace SEQUEL.Dashboard.Components
{
    /// <summary>
    /// This is a text label control
    /// </summary>
    internal class TextLabel : BaseComponent
    {
        #region Private Data

        private string _text;
        private Color _textColor;
        private Color _backgroundColor;
        public Font _font;
        private bool _border;

        private readonly Label _UiComponent;

        #endregion

        /// <summary>
        /// Constructor
        /// </summary>
        public TextLabel()
        {
            // The Label must exist before Text and Border are assigned below, because both setters
            // write to it and would otherwise dereference null.
            _UiComponent = new Label();
            Text = "Text";
            Border = true;

            _UiComponent.TextAlign = ContentAlignment.TopCenter;

            UiComponent.Visible = true;

            // Size and location changes share one handler, so listeners get a single kind of
            // changed event with no detail of what moved.
            UiComponent.Enter += Component_Enter;
            UiComponent.Paint += Component_Paint;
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

        /// <summary>
        /// Text to display
        /// </summary>
        [Category("Appearance")]
        [Description("Text to display")]
        public string Text
        {
            get
            {
                return _text;
            }
            set
            {
                _text = value;
                // The field and the Label's Text are kept in step, so the getter and the displayed
                // text agree.
                UiComponent.Text = value;
            }
        }

        /// <summary>
        /// Text color
        /// </summary>
        [Category("Appearance")]
        [Description("Text color")]
        public Color TextColor
        {
            get
            {
                // A Color never assigned is the default struct, whose Name is "0". In that case
                // the getter adopts the Label's current ForeColor and caches it in the field, so
                // later reads keep returning that cached value.
                if (_textColor.Name == "0")
                {
                    _textColor = UiComponent.ForeColor;
                }
                return _textColor;
            }
            set
            {
                _textColor = value;
                UiComponent.ForeColor = value;
            }
        }

        /// <summary>
        /// Text Background color
        /// </summary>
        [Category("Appearance")]
        [Description("Text Background color")]
        public Color BackgroundColor
        {
            get
            {
                // Same fallback as TextColor: an unset color is replaced once by the Label's
                // BackColor and kept in the field.
                if (_backgroundColor.Name == "0")
                {
                    _backgroundColor = UiComponent.BackColor;
                }
                return _backgroundColor;
            }
            set
            {
                _backgroundColor = value;
                UiComponent.BackColor = value;
            }
        }

        /// <summary>
        /// Text font
        /// </summary>
        [Category("Appearance")]
        [Description("Text font")]
        public Font Font
        {
            get
            {
                if (_font == null)
                {
                    _font = UiComponent.Font;
                }
                return _font;
            }
            set
            {
                _font = value;
                UiComponent.Font = value;
            }
        }

        /// <summary>
        /// Show border around text
        /// </summary>
        [Category("Appearance")]
        [Description("Show border around text")]
        public bool Border
        {
            get
            {
                return _border;
            }
            set
            {
                _border = value;
                // True maps to a FixedSingle border and false to none; no other border style can
                // be set through this property.
                if (_border)
                {
                    _UiComponent.BorderStyle = BorderStyle.FixedSingle;
                }
                else
                {
                    _UiComponent.BorderStyle = BorderStyle.None;
                }
            }
        }

        /// <summary>
        /// Display ui component
        /// </summary>
        [Browsable(false)]
        public override Control UiComponent
        {
            get
            {
                return _UiComponent;
            }
        }

        #endregion

        #region Public Methods

        /// <summary>
        /// Make a shallow copy of this label
        /// </summary>
        /// <returns></returns>
        public TextLabel ShallowCopy()
        {
            // MemberwiseClone copies field references, so the copy points at the same Label
            // control as this instance, and changes made through either object alter that one
            // control.
            return (TextLabel)MemberwiseClone();
        }

        internal void CopyPropertiesFrom(TextLabel lbl, Point offset)
        {
            // Each value goes through this label's setters so it is applied to its own Label.
            // Reading the source's colors or font may first resolve them from the source's control
            // if they were unset.
            BackgroundColor = lbl.BackgroundColor;
            Border = lbl.Border;
            Font = lbl.Font;
            Height = lbl.Height;
            Text = lbl.Text;
            TextColor = lbl.TextColor;
            Width = lbl.Width;
            // The position is the source's plus the offset, e.g. a source at (10, 20) with offset
            // (15, 15) lands at (25, 35).
            X = lbl.X + offset.X;
            Y = lbl.Y + offset.Y;
        }

        #endregion
    }
}
