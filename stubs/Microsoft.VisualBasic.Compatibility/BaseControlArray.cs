// Stands in for Microsoft.VisualBasic.Compatibility.VB6.BaseControlArray (VB6 control arrays).
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    /// <summary>Holds controls under a Short index, relays their events with the control as sender, and
    /// loads and unloads elements at run time as VB6 Load and Unload do.</summary>
    public abstract class BaseControlArray : Component, ISupportInitialize
    {
        protected Hashtable indices = new Hashtable();     // control -> index
        protected Hashtable controls = new Hashtable();    // index -> control
        protected Hashtable controlAddedAtDesignTime = new Hashtable();
        private bool initializing;

        protected BaseControlArray() { }

        protected BaseControlArray(IContainer Container)
        {
            if (Container != null) Container.Add(this);
        }

        protected abstract Type GetControlInstanceType();

        /// <summary>Adds handlers on the control that raise the array's events.</summary>
        protected abstract void HookUpControlEvents(object o);

        void ISupportInitialize.BeginInit() { initializing = true; }

        void ISupportInitialize.EndInit()
        {
            initializing = false;
            foreach (object ctl in indices.Keys) HookUpControlEvents(ctl);
        }

        protected void BaseSetIndex(object ctl, short Index, bool fIsDynamic)
        {
            BaseResetIndex(ctl);
            indices[ctl] = Index;
            controls[Index] = ctl;
            if (!fIsDynamic) controlAddedAtDesignTime[ctl] = true;
            // Inside BeginInit/EndInit the handlers are added by EndInit.
            if (!initializing) HookUpControlEvents(ctl);
        }

        protected void BaseResetIndex(object o)
        {
            if (!indices.ContainsKey(o)) return;
            controls.Remove(indices[o]);
            indices.Remove(o);
            controlAddedAtDesignTime.Remove(o);
        }

        protected short BaseGetIndex(object ctl)
        {
            return ctl != null && indices.ContainsKey(ctl) ? (short)indices[ctl] : (short)-1;
        }

        protected object BaseGetItem(short Index)
        {
            return controls[Index];
        }

        /// <summary>
        /// LBound is private in this stub, while the public BaseControlArray offers LBound as a
        /// public method beside UBound, so code that calls LBound on an array builds only against
        /// the public class.
        /// </summary>
        private short LBound()
        {
            short low = 0; bool first = true;
            foreach (short i in controls.Keys) if (first || i < low) { low = i; first = false; }
            return low;
        }

        public short UBound()
        {
            short high = -1;
            foreach (short i in controls.Keys) if (i > high) high = i;
            return high;
        }

        /// <summary>The controls in index order.</summary>
        public IEnumerator GetEnumerator()
        {
            ArrayList keys = new ArrayList(controls.Keys);
            keys.Sort();
            ArrayList list = new ArrayList();
            foreach (object k in keys) list.Add(controls[k]);
            return list.GetEnumerator();
        }

        /// <summary>VB6 Load: a new element made like the lowest one, in the same container, not visible.</summary>
        public void Load(short Index)
        {
            if (controls.ContainsKey(Index))
                throw new ArgumentException("Control array element " + Index + " is already loaded.");
            if (controls.Count == 0)
                throw new InvalidOperationException("The control array holds no element to copy.");
            Control template = (Control)controls[LBound()];
            Control ctl = (Control)Activator.CreateInstance(template.GetType());
            foreach (PropertyDescriptor pd in TypeDescriptor.GetProperties(template))
            {
                if (pd.IsReadOnly || !pd.IsBrowsable || pd.SerializationVisibility != DesignerSerializationVisibility.Visible)
                    continue;
                if (pd.Name == "Name" || pd.Name == "Visible" || pd.Name == "Parent") continue;
                try
                {
                    if (pd.ShouldSerializeValue(template)) pd.SetValue(ctl, pd.GetValue(template));
                }
                catch (Exception) { }
            }
            ctl.Visible = false;
            if (template.Parent != null) template.Parent.Controls.Add(ctl);
            BaseSetIndex(ctl, Index, true);
        }

        /// <summary>VB6 Unload: removes and disposes an element loaded at run time.</summary>
        public void Unload(short Index)
        {
            Control ctl = controls[Index] as Control;
            if (ctl == null)
                throw new ArgumentException("Control array element " + Index + " doesn't exist.");
            if (controlAddedAtDesignTime.ContainsKey(ctl))
                throw new InvalidOperationException("Can't unload controls created at design time.");
            BaseResetIndex(ctl);
            if (ctl.Parent != null) ctl.Parent.Controls.Remove(ctl);
            ctl.Dispose();
        }
    }
}
