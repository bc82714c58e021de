// Stand-in for the VSTO ribbon (Microsoft.Office.Tools.Common, Microsoft.Office.Tools.Ribbon): the ribbon
// designer's classes, with the members 034_ExcelAddInVP calls. The host (Excel) reaches the controls through the
// ribbon's Tabs and delivers the user's clicks and typing with PerformClick, PerformDropDown and PerformTextChanged;
// what the add-in's handler throws reaches the host.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using Microsoft.Office.Core;

namespace Microsoft.Office.Tools.Ribbon
{
    public delegate void RibbonControlEventHandler(object sender, RibbonControlEventArgs e);

    public class RibbonControlEventArgs : EventArgs
    {
        public RibbonControlEventArgs(RibbonControl control) => Control = control;
        public RibbonControl Control { get; }
    }

    /// <summary>What an add-in hands the host as its ribbon.</summary>
    public interface IRibbonExtension { }

    public abstract class RibbonComponent
    {
        public string Name { get; set; }
        public object Tag { get; set; }
        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout) { }
        public void PerformLayout() { }
    }

    public abstract class RibbonControl : RibbonComponent
    {
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;

        internal void Raise(RibbonControlEventHandler handler) => handler?.Invoke(this, new RibbonControlEventArgs(this));
    }

    public class RibbonTab : RibbonComponent
    {
        public string Label { get; set; }
        public IList<RibbonGroup> Groups { get; } = new List<RibbonGroup>();
    }

    public class RibbonGroup : RibbonComponent
    {
        public string Label { get; set; }
        public IList<RibbonControl> Items { get; } = new List<RibbonControl>();
    }

    public class RibbonSeparator : RibbonControl { }

    public class RibbonButton : RibbonControl
    {
        public string Label { get; set; }
        public RibbonControlSize ControlSize { get; set; }
        public Image Image { get; set; }
        public bool ShowImage { get; set; }
        public string ScreenTip { get; set; }
        public string SuperTip { get; set; }
        public event RibbonControlEventHandler Click;

        /// <summary>The user clicks the button.</summary>
        public void PerformClick() => Raise(Click);
    }

    public class RibbonSplitButton : RibbonButton
    {
        public IList<RibbonControl> Items { get; } = new List<RibbonControl>();
    }

    public class RibbonDropDownItem : RibbonComponent
    {
        public string Label { get; set; }
    }

    public class RibbonComboBox : RibbonControl
    {
        public string Label { get; set; }
        public string ScreenTip { get; set; }
        public string Text { get; set; }
        public IList<RibbonDropDownItem> Items { get; } = new List<RibbonDropDownItem>();
        public event RibbonControlEventHandler ItemsLoading;
        public event RibbonControlEventHandler TextChanged;

        /// <summary>The user opens the drop-down list.</summary>
        public void PerformDropDown() => Raise(ItemsLoading);

        /// <summary>The user types a text or picks an item whose label it is.</summary>
        public void PerformTextChanged(string text)
        {
            Text = text;
            Raise(TextChanged);
        }
    }

    public class RibbonFactory
    {
        public RibbonTab CreateRibbonTab() => new RibbonTab();
        public RibbonGroup CreateRibbonGroup() => new RibbonGroup();
        public RibbonButton CreateRibbonButton() => new RibbonButton();
        public RibbonSplitButton CreateRibbonSplitButton() => new RibbonSplitButton();
        public RibbonSeparator CreateRibbonSeparator() => new RibbonSeparator();
        public RibbonComboBox CreateRibbonComboBox() => new RibbonComboBox();
        public RibbonDropDownItem CreateRibbonDropDownItem() => new RibbonDropDownItem();
    }

    /// <summary>The base of a designed ribbon: its tabs, built through the factory the add-in was given.</summary>
    public class RibbonBase : Component, IRibbonExtension
    {
        public RibbonBase(RibbonFactory factory) => Factory = factory;
        public RibbonFactory Factory { get; }
        public string Name { get; set; }
        public string RibbonType { get; set; }
        public IList<RibbonTab> Tabs { get; } = new List<RibbonTab>();
        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout) { }
        public void PerformLayout() { }
    }
}
