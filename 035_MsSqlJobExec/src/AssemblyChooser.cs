using System;
using System.IO;
using System.Reflection;
using MsSqlJobExec.Common;
using MsSqlJobExec.Common.Exceptions;

namespace MsSqlJobExec
{
    /// <summary>
    /// Chooses the assembly to load for interacting with Ms SQL Server
    /// </summary>
    internal static class AssemblyChooser
    {
        public static IExecMsSqlJobCommand Load(JobCommand jobCommand)
        {
            if (jobCommand.VerboseLogging)
                Console.WriteLine("SQL Server Version = " + jobCommand.SqlServerVersion);

            // Choose DLL to load according to the version of the Server.
            string dllToLoad;

            switch (jobCommand.SqlServerVersion)
            {
                case AppConsts.SqlServer2000RealVersion:
                    dllToLoad = AppConsts.DmoDllName;
                    break;
                case AppConsts.SqlServer2005RealVersion:
                    dllToLoad = AppConsts.SmoDllName09;
                    break;

                case AppConsts.SqlServer2012RealVersion:
                    dllToLoad = AppConsts.SmoDllName11;
                    break;

                case AppConsts.SqlServer2014RealVersion:
                    dllToLoad = AppConsts.SmoDllName12;
                    break;

                case AppConsts.SqlServer2016RealVersion:
                    dllToLoad = AppConsts.SmoDllName13;
                    break;

                case AppConsts.SqlServer2017RealVersion:
                    dllToLoad = AppConsts.SmoDllName14;
                    break;

                default:
                    dllToLoad = AppConsts.SmoDllName10;
                    break;
            }

            if (jobCommand.VerboseLogging)
                Console.WriteLine("Loading SQL Server API Wrapper: " + dllToLoad);

            // Look here in this assembly's folder - MsSqlJobExec.exe
            var parentFolder = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);

            var pathToInterface = parentFolder + "\\" + dllToLoad;

            if (jobCommand.VerboseLogging)
                Console.WriteLine("Attempting to load " + dllToLoad + " from " + pathToInterface);

            // Load the assembly
            var targetAssembly = Assembly.LoadFile(pathToInterface);

            if (jobCommand.VerboseLogging)
                Console.WriteLine("Loaded assembly " + dllToLoad + " from " + pathToInterface);

            // Go through each type to determine which is the one that implements the interface. This is our Worker object.
            foreach (var item in targetAssembly.GetTypes())
            {
                // Skip if this object type doesn't implement our interface, which defines how we call the API
                if (typeof(IExecMsSqlJobCommand).IsAssignableFrom(item).Equals(false))
                {
                    continue;
                }

                // Create a new instance of our Worker class, which contains the wrapper DLL-specific code
                return Activator.CreateInstance(item) as IExecMsSqlJobCommand;
            }

            throw new InterfaceNotFoundException();
        }
    }
}
