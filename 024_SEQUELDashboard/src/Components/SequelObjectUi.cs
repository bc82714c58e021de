/*
 * Puts a hosted window for a Sequel Object inside a titled panel on the dashboard. The panel
 * starts hidden at 1×1; EmbedHostedViewPointForm places the window in the inner pnlMain and copies
 * its caption to the title. The menu, refresh-rate and sorting setters always keep their values
 * locally and pass them to the controller only once a hosted form exists. Border switches the
 * inner panel between docking and explicit sizing. SetBrowsableAttributeValue changes a property's
 * property-grid visibility through reflection.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Collections.Generic;
using System.ComponentModel;
using System.Reflection;
using System.Drawing.Design;
using SEQUEL.Dashboard.PropertyGridEditors;

namespace SEQUEL.Dashboard.Components
{
    internal class SequelObjectUi : BaseComponent
    {
        private string _sequelObjectSystem;
        private string _sequelObjectLibrary;
        private string _sequelObjectName;
        private string _sequelRepositoryFile;
        private bool _border;
        private bool _showMenu;
        private int _RefreshRate;
        private string _Sorting = "";
        private bool _visible = true;

        /// <summary>
        /// Title panel: lblTitle shows the hosted window's caption and pnlMain holds the window
        /// itself.
        /// </summary>
        private PanelWithTitle _UiComponent;

        /// <summary>
        /// No controller is set here; Controller must be assigned before ShowMenu, RefreshRate or
        /// Sorting run with a hosted form, and before ClearGridSelection or ConfiguredSystems use
        /// it.
        /// </summary>
        public SequelObjectUi()
        {

            _UiComponent = new PanelWithTitle();

            Border = true;

            UiComponent.Height = 1;
            UiComponent.Width = 1;
            UiComponent.Visible = false;
            UiComponent.Enter += Component_Enter;
            UiComponent.ClientSizeChanged += Component_Changed;
            UiComponent.LocationChanged += Component_Changed;
            UiComponent.MouseUp += UiComponent_MouseUp;
        }

        private void UiComponent_MouseUp(object sender, MouseEventArgs e)
        {
        }

        private void Component_MouseUp(object sender, ControlEventArgs e)
        {
            
        }
        
        private void Component_Enter(object sender, EventArgs e)
        {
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

        [Category("Sequel Object")]
        [DisplayName("System")]
        [Description("System containing the Sequel Object")]
        [ReadOnly(true)]
        [Editor(typeof(ObjectSystemEditor), typeof(UITypeEditor))]
        [TypeConverterAttribute(typeof(NoKeypressConverter))]
        public string SequelObjectSystem
        {
            get
            {
                return _sequelObjectSystem;
            }
            set
            {
                _sequelObjectSystem = value;               
            }
        }

        [Category("Sequel Object")]
        [DisplayName("Library")]
        [Description("Library containing the Sequel Object")]
        [ReadOnly(true)]
        public string SequelObjectLibrary
        {
            get
            {
                return _sequelObjectLibrary;
            }
            set
            {
                _sequelObjectLibrary = value;
            }
        }

        [Category("Sequel Object")]
        [DisplayName("Name")]
        [Description("Name of the Sequel Object")]
        [ReadOnly(true)]
        public string SequelObjectName
        {
            get
            {
                return _sequelObjectName;
            }
            set
            {
                _sequelObjectName = value;
            }
        }

        [Browsable(false)]
        [Category("Sequel Object")]
        [Description("Repository file")]
        public string SequelRepositoryFile
        {
            get
            {
                return _sequelRepositoryFile;
            }
            set
            {
                _sequelRepositoryFile = value;
            }
        }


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
                // With a border, pnlMain stops filling and is sized to the component's width and
                // to the height below its Top, e.g. 300×200 with Top 20 gives 300×180. Anchoring
                // all four sides then makes it follow later resizes. Without a border it simply
                // fills the panel.
                if (_border)
                {
                    _UiComponent.BorderStyle = BorderStyle.FixedSingle;
                    _UiComponent.pnlMain.Dock = DockStyle.None;
                    _UiComponent.pnlMain.Width = Width;
                    _UiComponent.pnlMain.Height = Height - _UiComponent.pnlMain.Top;
                    _UiComponent.pnlMain.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
                }
                else
                {
                    _UiComponent.BorderStyle = BorderStyle.None;
                    _UiComponent.pnlMain.Dock = DockStyle.Fill;
                }
            }

        }

        [Category("Appearance")]
        [Description("Show menu")]
        public bool ShowMenu
        {
            get
            {
                return _showMenu;
            }
            set
            {
                // Before a hosted form is embedded, the value is only stored in the field.
                if (HostedViewPointForm != null)
                {
                    Controller.SequelObjectShowMenu(HostedViewPointForm, value);
                }
                _showMenu = value;
            }
        }

        [Browsable(false)]
        [Category("Appearance")]
        [Description("Automatic refresh rate in seconds")]
        public int RefreshRate
        {
            get
            {
                return _RefreshRate;
            }
            set
            {
                // Same rule as ShowMenu: the controller receives the rate only when a hosted form
                // exists.
                if (HostedViewPointForm != null)
                {
                    Controller.SequelObjectSetRefreshRate(HostedViewPointForm, value);
                }
                _RefreshRate = value;
            }

        }

        [Browsable(false)]
        [Category("Appearance")]
        [Description("Grid Sorting")]
        public string Sorting
        {
            get
            {
                return _Sorting;
            }
            set
            {
                // Sorting text reaches the controller only once a hosted form exists; it is stored
                // either way.
                if (HostedViewPointForm != null)
                {
                    Controller.SequelObjectSetSorting(HostedViewPointForm,value);
                }
                _Sorting = value;
            }          
        }

        /// <summary>
        /// The getter returns the stored flag rather than the control's Visible, which WinForms
        /// reports as false whenever a parent is hidden. The setter updates the control, the flag
        /// and the base, then raises ComponentChanged.
        /// </summary>
        [Browsable(true)]
        [Description("Determines whether the data is visible or hidden")]
        public override bool Visible
        {
            get
            {
                return _visible;
            }
            set
            {
                UiComponent.Visible = value;
                _visible = value;
                base.Visible = value;
                RaiseComponentChangedEvent(EventArgs.Empty);
            }
        }


        [ReadOnly(true)]
        [Description("Sequel Object description text")]
        [DisplayName("Sequel Object Text")]
        public string ObjectText { get; set; }

        [Browsable(false)]
        [Description("Save variable values in dashboard definition")]
        [DisplayName("Save Variable Values")]
        public bool SaveVariableValues { get; set; }

        [Browsable(false)]
        [Description("Used for the save function to associate charts with the correct view")]
        public int GalrinorDataNumber { get; set; }

        #endregion Properties

        [Browsable(false)]
        public override Control UiComponent
        {
            get
            {
                return _UiComponent;
            }
        }

        [Browsable(false)]
        public Form HostedViewPointForm{ get; set; }

        /// <summary>
        /// WinForms accepts a form as a child control only when it is not top-level. The caption is
        /// copied once, at embedding time.
        /// </summary>
        public void EmbedHostedViewPointForm(Form window)
        {
            _UiComponent.pnlMain.Controls.Add(window);
            _UiComponent.lblTitle.Text = window.Text;
            HostedViewPointForm = window;
        }

        /// <summary>
        /// Looks up the named property's BrowsableAttribute for this type through TypeDescriptor
        /// and overwrites its private flag by reflection. It tries the field 'browsable' first,
        /// then the auto-property backing field. The change applies to the attribute object
        /// returned for the type, not to one instance. A name matching no property makes the
        /// indexer return null, and the call throws.
        /// </summary>
        public void SetBrowsableAttributeValue(string attribute, object value)
        {
            BrowsableAttribute att = (BrowsableAttribute)TypeDescriptor.GetProperties(GetType())[attribute].Attributes[typeof(BrowsableAttribute)];
            // Mono keeps the flag in the Browsable property's backing field.
            FieldInfo browsable = att.GetType().GetField("browsable", BindingFlags.NonPublic | BindingFlags.Instance) ?? att.GetType().GetField("<Browsable>k__BackingField", BindingFlags.NonPublic | BindingFlags.Instance);
            browsable.SetValue(att, value);
        }

        /// <summary>
        /// Lets callers that hold only this component read the controller's list of configured
        /// systems.
        /// </summary>
        internal List<string> ConfiguredSystems()
        {
            return Controller.ConfiguredSystems;
        }

        /// <summary>
        /// MemberwiseClone copies references, so the copy shares this PanelWithTitle and hosted
        /// form.
        /// </summary>
        public SequelObjectUi ShallowCopy()
        {
            return (SequelObjectUi)this.MemberwiseClone();
        }

        /// <summary>
        /// Size is read from the source's control rather than its Height and Width properties. The
        /// copy is always made visible, even from a hidden source, and only border, size,
        /// visibility and offset position are copied.
        /// </summary>
        internal void CopyPropertiesFrom(SequelObjectUi obj, Point offset)
        {
            Border = obj.Border;
            Height = obj.UiComponent.Height;
            Width = obj.UiComponent.Width;
            Visible = true;
            X = obj.X + offset.X;
            Y = obj.Y + offset.Y;
        }

        /// <summary>
        /// Does nothing until a hosted form has been embedded.
        /// </summary>
        internal void ClearGridSelection()
        {
            if (HostedViewPointForm != null)
            {
                Controller.SequelObjectClearGridSelection(HostedViewPointForm);
            }
        }

    }

}
