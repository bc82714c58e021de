using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace SEQUEL.Dashboard.Components
{
    /// <summary>
    /// What every dashboard component shares: its place on the work surface, which is its UI
    /// control's bounds, its name and kind, and the selection and drag state the designer keeps.
    /// </summary>
    internal abstract class BaseComponent
    {
        private bool _visible = true;
        private bool _selected;

        /// <summary>
        /// Unsnapped position and size while the designer drags or resizes the component.
        /// </summary>
        internal int X_dragtmp;
        internal int Y_dragtmp;
        internal int Width_dragtmp;
        internal int Height_dragtmp;

        internal DashboardController Controller { get; set; }

        internal ComponentType Type { get; set; }

        internal int LoadOrder { get; set; }

        /// <summary>
        /// Raised when the UI control moves or changes size.
        /// </summary>
        public event EventHandler ComponentChanged;

        public event EventHandler ComponentEnter;

        public event PaintEventHandler ComponentPainted;

        [Browsable(false)]
        public abstract Control UiComponent { get; }

        [Category("Design")]
        [ReadOnly(true)]
        [Description("Name of the component")]
        public string Name { get; set; }

        [Category("Layout")]
        [Description("Distance from the left edge of the dashboard")]
        public int X
        {
            get { return UiComponent.Left; }
            set { UiComponent.Left = value; }
        }

        [Category("Layout")]
        [Description("Distance from the top edge of the dashboard")]
        public int Y
        {
            get { return UiComponent.Top; }
            set { UiComponent.Top = value; }
        }

        [Category("Layout")]
        [Description("Width of the component")]
        public int Width
        {
            get { return UiComponent.Width; }
            set { UiComponent.Width = value; }
        }

        [Category("Layout")]
        [Description("Height of the component")]
        public int Height
        {
            get { return UiComponent.Height; }
            set { UiComponent.Height = value; }
        }

        [Category("Behavior")]
        [Description("Determines whether the component is visible or hidden")]
        public virtual bool Visible
        {
            get { return _visible; }
            set
            {
                _visible = value;
                UiComponent.Visible = value;
            }
        }

        /// <summary>
        /// A change repaints the work surface, so the resize handles follow the selection.
        /// </summary>
        internal bool Selected
        {
            get { return _selected; }
            set
            {
                if (_selected == value)
                {
                    return;
                }
                _selected = value;
                if (UiComponent.Parent != null)
                {
                    UiComponent.Parent.Invalidate();
                }
                UiComponent.Invalidate();
            }
        }

        /// <summary>
        /// The component's bounds on the work surface.
        /// </summary>
        internal Rectangle ClientRectangle
        {
            get { return UiComponent.Bounds; }
        }

        /// <summary>
        /// A copy of this component for the clipboard. It shares the UI control with the original.
        /// </summary>
        internal BaseComponent Copy()
        {
            return (BaseComponent)MemberwiseClone();
        }

        protected void RaiseComponentChangedEvent(EventArgs e)
        {
            ComponentChanged?.Invoke(this, e);
        }

        protected void RaiseEnterEvent(EventArgs e)
        {
            ComponentEnter?.Invoke(this, e);
        }

        protected void RaiseComponentPaintedEvent(PaintEventArgs e)
        {
            ComponentPainted?.Invoke(this, e);
        }
    }
}
