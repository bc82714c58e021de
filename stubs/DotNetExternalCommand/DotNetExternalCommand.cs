// Stand-in for BusinessObjects.CrystalReports.DotNetExternalCommand, the interface through which the Crystal
// Reports designer loads a .NET plug-in (016_lanveLor): only the members the plug-in implements and throws.
using System;
using System.Drawing;

namespace BusinessObjects.CrystalReports.DotNetExternalCommand
{
    /// <summary>One menu command a plug-in offers the designer.</summary>
    public interface ICommand
    {
        string getDisplayName();
        int getCommandID();
        Bitmap getBitmap();
        Bitmap getLargeBitmap();
        string getDescription();
        int getMenuType();
    }

    /// <summary>The plug-in the designer loads: it lists its commands and runs one by its id.</summary>
    public interface ICommandDll
    {
        int initialize(ushort version);
        void terminate();
        string getDisplayName();
        string getLastErrorString();
        ICommand[] getAllCommands();
        int canDoCommand(int CmdID, object[] arguments);
        int doCommand(int CmdID, object[] arguments);
    }

    /// <summary>A failure a plug-in reports back to the designer.</summary>
    public class DotNetExternalCommandException : Exception
    {
        public DotNetExternalCommandException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }
}
