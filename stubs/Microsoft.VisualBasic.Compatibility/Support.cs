// Stands in for Microsoft.VisualBasic.Compatibility.VB6.Support (the VB6 upgrade helpers of the .NET Framework).
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    /// <summary>A standard module, so Visual Basic callers may name its members without "Support.".</summary>
    [StandardModule]
    public sealed class Support
    {
        private Support() { }

        private const float TwipsPerInch = 1440f;
        private static float dpiX, dpiY;

        // The screen's resolution, read once; 96 dots per inch where no display answers.
        private static void ReadResolution()
        {
            if (dpiX > 0) return;
            float x = 96f, y = 96f;
            try
            {
                using (Graphics g = Graphics.FromHwnd(IntPtr.Zero))
                {
                    if (g.DpiX > 0) x = g.DpiX;
                    if (g.DpiY > 0) y = g.DpiY;
                }
            }
            catch (Exception) { }
            dpiY = y;
            dpiX = x;
        }

        public static float TwipsPerPixelX() { ReadResolution(); return TwipsPerInch / dpiX; }
        public static float TwipsPerPixelY() { ReadResolution(); return TwipsPerInch / dpiY; }
        public static double PixelsToTwipsX(double X) { return X * TwipsPerPixelX(); }
        public static double PixelsToTwipsY(double Y) { return Y * TwipsPerPixelY(); }
        public static double TwipsToPixelsX(double X) { return X / TwipsPerPixelX(); }
        public static double TwipsToPixelsY(double Y) { return Y / TwipsPerPixelY(); }

        /// <summary>A shallow copy of the array (VB6 array assignment copies the array).</summary>
        public static Array CopyArray(Array SourceArray)
        {
            return SourceArray == null ? null : (Array)SourceArray.Clone();
        }

        /// <summary>VB6 Format: numbers and numeric strings take the VB6 number styles (0 # . , % E, literals,
        /// sections split by ";"); an empty style gives the number in general form; other values take the
        /// Visual Basic Format.</summary>
        public static string Format(object Expression, string Style = "",
            FirstDayOfWeek DayOfWeek = FirstDayOfWeek.Sunday, FirstWeekOfYear WeekOfYear = FirstWeekOfYear.Jan1)
        {
            if (Expression == null || Expression is DBNull) return "";
            object value = Expression;
            string s = value as string;
            if (s != null)
            {
                double d;
                if (!double.TryParse(s.Trim(), NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.CurrentCulture, out d))
                    return Strings.Format(Expression, Style ?? "");
                value = d;
            }
            if (value is bool || value is DateTime || value is char || !(value is IConvertible)
                || Convert.GetTypeCode(value) == TypeCode.Object)
                return Strings.Format(Expression, Style ?? "");
            if (string.IsNullOrEmpty(Style))
                return Convert.ToString(value, CultureInfo.CurrentCulture);
            switch (Style.ToLowerInvariant())
            {
                case "general number": return Convert.ToString(value, CultureInfo.CurrentCulture);
                case "currency": return Convert.ToDouble(value).ToString("C", CultureInfo.CurrentCulture);
                case "fixed": return Convert.ToDouble(value).ToString("0.00", CultureInfo.CurrentCulture);
                case "standard": return Convert.ToDouble(value).ToString("#,##0.00", CultureInfo.CurrentCulture);
                case "percent": return Convert.ToDouble(value).ToString("0.00%", CultureInfo.CurrentCulture);
                case "scientific": return Convert.ToDouble(value).ToString("0.00E+00", CultureInfo.CurrentCulture);
                case "yes/no": return Convert.ToDouble(value) != 0 ? "Yes" : "No";
                case "true/false": return Convert.ToDouble(value) != 0 ? "True" : "False";
                case "on/off": return Convert.ToDouble(value) != 0 ? "On" : "Off";
            }
            // The VB6 number styles read as the .NET custom number styles do.
            if (value is decimal) return ((decimal)value).ToString(Style, CultureInfo.CurrentCulture);
            return Convert.ToDouble(value, CultureInfo.CurrentCulture).ToString(Style, CultureInfo.CurrentCulture);
        }

        /// <summary>The text of a list or combo box item.</summary>
        public static string GetItemString(Control Control, int Index)
        {
            object item = Items(Control)[Index];
            ListBoxItem lbi = item as ListBoxItem;
            if (lbi != null) return lbi.ItemString;
            ListControl lc = Control as ListControl;
            return lc != null ? lc.GetItemText(item) : Convert.ToString(item);
        }

        /// <summary>The number kept with a list or combo box item (VB6 ItemData); 0 where none was kept.</summary>
        public static int GetItemData(Control Control, int Index)
        {
            ListBoxItem lbi = Items(Control)[Index] as ListBoxItem;
            return lbi == null ? 0 : lbi.ItemData;
        }

        /// <summary>Keeps a number with a list or combo box item (VB6 ItemData); the item keeps its text.</summary>
        public static void SetItemData(Control Control, int Index, int ItemData)
        {
            System.Collections.IList items = Items(Control);
            object item = items[Index];
            ListBoxItem lbi = item as ListBoxItem;
            if (lbi != null) { lbi.ItemData = ItemData; return; }
            string text = GetItemString(Control, Index);
            ComboBox cbo = Control as ComboBox;
            ListBox lst = Control as ListBox;
            int selected = cbo != null ? cbo.SelectedIndex : -1;
            bool wasSelected = lst != null && lst.GetSelected(Index);
            items[Index] = new ListBoxItem(text, ItemData);
            if (cbo != null && selected == Index && cbo.SelectedIndex != Index) cbo.SelectedIndex = Index;
            if (lst != null && wasSelected) lst.SetSelected(Index, true);
        }

        private static System.Collections.IList Items(Control control)
        {
            ComboBox cbo = control as ComboBox;
            if (cbo != null) return cbo.Items;
            ListBox lst = control as ListBox;
            if (lst != null) return lst.Items;
            throw new ArgumentException("The control holds no list items.", "Control");
        }

        /// <summary>VB6 Default: makes the button the accept button of its form, or takes that away.</summary>
        public static void SetDefault(Button btn, bool Default)
        {
            Form form = btn.FindForm();
            if (form == null) return;
            if (Default) form.AcceptButton = btn;
            else if (form.AcceptButton == btn) form.AcceptButton = null;
        }

        /// <summary>VB6 App.EXEName: the program's file name without its extension.</summary>
        public static string GetEXEName()
        {
            Assembly entry = Assembly.GetEntryAssembly();
            if (entry != null) return Path.GetFileNameWithoutExtension(entry.Location);
            return System.Diagnostics.Process.GetCurrentProcess().ProcessName;
        }
    }
}
