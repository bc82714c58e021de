namespace MsSqlJobExec.Common.Enums
{
    /// <summary>
    /// Each value is the ASCII code of the option letter, so the letter typed on the command line
    /// casts straight to the flag. Adding a flag needs a letter not already used.
    /// </summary>
    public enum CommandFlags : byte
    {
        /// <summary>
        /// Force start even though it might be dangerous
        /// </summary>
        Force = (byte) 'f',

        /// <summary>
        /// Treat server as remote instance
        /// </summary>
        Remote = (byte)'r',

        /// <summary>
        /// Server/Instance, e.g., localhost\SQLEXPRESS
        /// </summary>
        Server = (byte)'s',
        
        /// <summary>
        /// SQL Job Name
        /// </summary>
        Job = (byte)'j',
        
        /// <summary>
        /// SQL Server Login Name
        /// </summary>
        User = (byte)'u',
        
        /// <summary>
        /// SQL Server Login Password (possibly encrypted)
        /// </summary>
        Pwd = (byte)'p',

        /// <summary>
        /// Trusted (Windows Authentication) Connection, otherwise SQL Authentication is assumed
        /// </summary>
        Trust = (byte)'t',

        /// <summary>
        /// /c = cancel/stop job, otherwise job is started
        /// </summary>
        Cancel = (byte)'c',

        /// <summary>
        /// /v = more verbose output
        /// </summary>
        Verbose = (byte)'v',

        /// <summary>
        /// /e = password is already encrypted, need to decrypt before use
        /// </summary>
        Encrypted = (byte)'e',

        /// <summary>
        /// /h = show usage instructions, or help
        /// </summary>
        Help = (byte)'h',

        /// <summary>
        /// /x = return job execution result
        /// </summary>
        eXitCode = (byte)'x',
        
        /// <summary>
        /// /z = hash a value before use
        /// </summary>
        SecurityHash = (byte)'z'
    }
}
