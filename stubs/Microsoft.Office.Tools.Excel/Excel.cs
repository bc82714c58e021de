// Stand-in for the VSTO runtime's Excel library (Microsoft.Office.Tools.Excel): the factory an Excel add-in
// builds its ribbon with, and the host control type NamedRange, the members 034_ExcelAddInVP names.
using Microsoft.Office.Tools.Ribbon;

namespace Microsoft.Office.Tools.Excel
{
    public class ApplicationFactory
    {
        private readonly RibbonFactory _ribbonFactory = new RibbonFactory();
        public RibbonFactory GetRibbonFactory() => _ribbonFactory;
    }

    /// <summary>A named range as a host control.</summary>
    public interface NamedRange { }
}
