// Stands in for Microsoft.VisualBasic.Compatibility.VB6.Support (the VB6 upgrade helpers of the .NET Framework).
namespace Microsoft.VisualBasic.Compatibility.VB6
{
    public static class Support
    {
    }
}
