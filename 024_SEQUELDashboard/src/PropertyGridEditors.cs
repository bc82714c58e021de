using System;
using System.ComponentModel;
using System.Drawing.Design;
using SEQUEL.Dashboard.Components;

namespace SEQUEL.Dashboard.PropertyGridEditors
{
    /// <summary>
    /// The "..." button of a picture file name: the controller's file browse (a PC file dialog, or
    /// the host's repository browse in repository mode).
    /// </summary>
    internal class GraphicEditor : UITypeEditor
    {
        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            return UITypeEditorEditStyle.Modal;
        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            object instance = EditorInstance.Of(context);
            DashboardController controller = null;
            if (instance is BaseComponent)
            {
                controller = ((BaseComponent)instance).Controller;
            }
            else if (instance is DashboardObjectClass)
            {
                controller = ((DashboardObjectClass)instance).Controller;
            }
            string fileName = value as string ?? "";
            if (controller != null && controller.BrowseForGraphicFile(ref fileName))
            {
                return fileName;
            }
            return value;
        }
    }

    /// <summary>
    /// The "..." button of a SEQUEL object's system: the change-system dialog for that object.
    /// A change reloads the dashboard, so the object shows from the new system.
    /// </summary>
    internal class ObjectSystemEditor : UITypeEditor
    {
        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            return UITypeEditorEditStyle.Modal;
        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            SequelObjectUi obj = EditorInstance.Of(context) as SequelObjectUi;
            if (obj == null || obj.Controller == null)
            {
                return value;
            }
            using (frmChangeSystem frm = new frmChangeSystem())
            {
                frm.LoadComponents(obj.Controller, obj);
                frm.ShowDialog();
                if (frm.ObjectsChangedFlag)
                {
                    obj.Controller.ReloadTempDashboard();
                    return obj.SequelObjectSystem;
                }
            }
            return value;
        }
    }

    /// <summary>
    /// Shows a value as text but takes none typed in, so it changes only through its editor.
    /// </summary>
    internal class NoKeypressConverter : StringConverter
    {
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            return false;
        }
    }

    /// <summary>
    /// The gauge's "Properties" entry: the gauge's own properties dialog.
    /// </summary>
    internal class GaugeEditor : UITypeEditor
    {
        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            return UITypeEditorEditStyle.Modal;
        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            Gauge gauge = EditorInstance.Of(context) as Gauge;
            if (gauge != null)
            {
                gauge._UiComponent.ShowProperties();
            }
            return value;
        }
    }

    /// <summary>
    /// The chart's "Properties" entry: the host's chart properties dialog.
    /// </summary>
    internal class ChartEditor : UITypeEditor
    {
        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            return UITypeEditorEditStyle.Modal;
        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            Chart chart = EditorInstance.Of(context) as Chart;
            if (chart != null)
            {
                chart.ShowProperties();
            }
            return value;
        }
    }

    internal static class EditorInstance
    {
        /// <summary>
        /// The object being edited; the first one when several are selected.
        /// </summary>
        internal static object Of(ITypeDescriptorContext context)
        {
            if (context == null)
            {
                return null;
            }
            object[] several = context.Instance as object[];
            if (several != null)
            {
                return several.Length > 0 ? several[0] : null;
            }
            return context.Instance;
        }
    }
}
