// Example standing in for the report designer (Crystal Reports) that loads the plug-in lanveLor.dll: lists
// its commands and runs "Save Client Report" on the report given as the first argument.
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using BusinessObjects.CrystalReports.DotNetExternalCommand;

static class Program
{
    static int Main(string[] args)
    {
        if (args.Length < 1)
        {
            Console.Error.WriteLine("usage: ReportDesigner.exe <report.rpt> [plug-in.dll]");
            return 2;
        }
        string plugInPath = args.Length > 1 ? args[1]
            : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "lanveLor.dll");
        Type type = Assembly.LoadFrom(plugInPath).GetTypes()
            .First(t => typeof(ICommandDll).IsAssignableFrom(t) && !t.IsAbstract);
        var plugIn = (ICommandDll)Activator.CreateInstance(type);
        plugIn.initialize(1);
        Console.WriteLine("Plug-in: " + plugIn.getDisplayName());
        ICommand save = null;
        foreach (ICommand command in plugIn.getAllCommands())
        {
            Console.WriteLine("  command " + command.getCommandID() + ": " + command.getDisplayName() + " - " + command.getDescription());
            if (command.getDisplayName() == "Save Client Report") save = command;
        }
        if (save == null) return 1;
        int result = plugIn.doCommand(save.getCommandID(), new object[] { Path.GetFullPath(args[0]) });
        Console.WriteLine("doCommand returned " + result);
        plugIn.terminate();
        return result;
    }
}
