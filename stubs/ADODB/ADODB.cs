// Stands in for ADODB, the ActiveX Data Objects interop library (Connection, Command, Recordset).
// No data-access engine or provider is rebuilt: a connection opens without one, a command runs
// nothing and leaves its parameters as set, and every record set has no rows.
using System;
using System.Collections;
using System.Collections.Generic;

namespace ADODB
{
    public enum ObjectStateEnum { adStateClosed = 0, adStateOpen = 1 }
    public enum CursorLocationEnum { adUseServer = 2, adUseClient = 3 }
    public enum CursorTypeEnum { adOpenUnspecified = -1, adOpenKeyset = 1 }
    public enum LockTypeEnum { adLockUnspecified = -1, adLockOptimistic = 3 }
    public enum CommandTypeEnum { adCmdUnspecified = -1, adCmdText = 1 }
    public enum DataTypeEnum { adEmpty = 0, adChar = 129 }
    public enum ParameterDirectionEnum { adParamInput = 1, adParamInputOutput = 3 }

    public class Connection
    {
        private readonly Errors errors = new Errors();

        public string ConnectionString { get; set; }
        public CursorLocationEnum CursorLocation { get; set; }
        public int State { get; private set; }
        public Errors Errors { get { return errors; } }

        public Connection()
        {
            ConnectionString = "";
            CursorLocation = CursorLocationEnum.adUseServer;
        }

        public void Open(string ConnectionString = "", string UserID = "", string Password = "", int Options = -1)
        {
            if (!string.IsNullOrEmpty(ConnectionString)) this.ConnectionString = ConnectionString;
            State = (int)ObjectStateEnum.adStateOpen;
        }

        public void Close() { State = (int)ObjectStateEnum.adStateClosed; }
    }

    /// <summary>The provider errors of the last operation on a connection: none, as nothing fails.</summary>
    public class Errors : IEnumerable
    {
        public IEnumerator GetEnumerator() { return new Error[0].GetEnumerator(); }
    }

    public class Error
    {
        public string Description { get { return ""; } }
    }

    public class Parameter
    {
        public object Value { get; set; }
    }

    public class Parameters
    {
        private readonly List<Parameter> list = new List<Parameter>();
        public Parameter this[object Index] { get { return list[Convert.ToInt32(Index)]; } }
        public void Append(object Object) { list.Add((Parameter)Object); }
    }

    public class Command
    {
        private readonly Parameters parameters = new Parameters();

        public Connection ActiveConnection { get; set; }
        public string CommandText { get; set; }
        public bool Prepared { get; set; }
        public Parameters Parameters { get { return parameters; } }

        public Parameter CreateParameter(string Name = "", DataTypeEnum Type = DataTypeEnum.adEmpty,
            ParameterDirectionEnum Direction = ParameterDirectionEnum.adParamInput, int Size = 0, object Value = null)
        {
            return new Parameter { Value = Value };
        }

        /// <summary>Runs nothing: output parameters keep their values, and the result has no rows.</summary>
        public Recordset Execute(object RecordsAffected = null, object Parameters = null, int Options = -1)
        {
            return new Recordset();
        }
    }

    public class Recordset
    {
        public int RecordCount { get { return 0; } }

        public void Open(object Source = null, object ActiveConnection = null,
            CursorTypeEnum CursorType = CursorTypeEnum.adOpenUnspecified,
            LockTypeEnum LockType = LockTypeEnum.adLockUnspecified, int Options = -1)
        {
        }
    }
}
