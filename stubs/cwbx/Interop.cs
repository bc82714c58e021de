// Stands in for interop types of the IBM i Access ActiveX library cwbx that 021_cwbx names but does not
// declare. Coclass interfaces whose members live in 021's Icwbx* interfaces are declared empty here (this
// assembly cannot name 021's types); those that callers use carry the members they call.
namespace cwbx
{
    using System.Runtime.InteropServices;

    /// <summary>A host system; AS400SystemClass does the work over the host stand-in.</summary>
    [ComImport, Guid("86F9DB11-15D5-11D2-849C-0004AC94E175"), CoClass(typeof(AS400SystemClass))]
    public interface AS400System
    {
        string SystemName { get; }
        string UserID { get; set; }
        string Password { get; set; }
        int PromptMode { get; set; }
        void Define(string SystemName);
        void Connect(cwbcoServiceEnum service);
        int IsConnected(cwbcoServiceEnum service);
        void Disconnect(cwbcoServiceEnum service);
    }

    /// <summary>Text to and from the host's bytes; 021's StringConverterClass implements it.</summary>
    [ComImport, Guid("3DEF9940-1673-11D2-849C-0004AC94E175"), CoClass(typeof(HostStringConverter))]
    public interface StringConverter
    {
        [return: MarshalAs(UnmanagedType.Struct)]
        object ToBytes([In, MarshalAs(UnmanagedType.BStr)] string pcData);
        [return: MarshalAs(UnmanagedType.BStr)]
        string FromBytes([In, MarshalAs(UnmanagedType.Struct)] object byteData);
    }

    /// <summary>A keyed data queue; 021's KeyedDataQueueClass implements it.</summary>
    public interface KeyedDataQueue
    {
        string LibraryName { get; set; }
        string QueueName { get; set; }
        AS400System system { get; set; }
        bool Exists { get; }
        void Create([In, MarshalAs(UnmanagedType.Interface)] DataQueueAttributes dqAttributes);
        [return: MarshalAs(UnmanagedType.Struct)]
        object Read([In, Out, MarshalAs(UnmanagedType.Struct)] ref object keyValue, [In, Optional, DefaultParameterValue(cwbdqSearchOrderEnum.cwbdqEqual)] cwbdqSearchOrderEnum searchOrder, [In, Optional, DefaultParameterValue(0)] int waitTime, [Optional, MarshalAs(UnmanagedType.Struct)] out object senderInfo);
        void Write([In, MarshalAs(UnmanagedType.Struct)] object dqData, [In, MarshalAs(UnmanagedType.Struct)] object keyValue, [In] bool commitBeforeReturn = true);
    }

    /// <summary>Attributes of a data queue to create.</summary>
    public interface DataQueueAttributes
    {
        int MaxRecordLength { get; set; }
        int KeyLength { get; set; }
    }

    public class DataQueueAttributesClass : DataQueueAttributes
    {
        public int MaxRecordLength { get; set; }
        public int KeyLength { get; set; }
    }

    public enum cwbcoServiceEnum { cwbcoServiceDataQueues = 6, cwbcoServiceAny = 100, cwbcoServiceAll = 101 }
    public enum cwbdqSearchOrderEnum { cwbdqEqual = 1 }
    /// <summary>
    /// Several of these enums have no members here, and the rest only the one or few named, while
    /// cwbx defines full sets of values for each; with no members, only zero or a cast number can
    /// be written.
    /// </summary>
    public enum cwbrcParameterTypeEnum { }
    public enum cwbdtAS400FileCreateEnum { }
    public enum cwbdtDataErrorEnum { }
    public enum cwbdtDateFormatEnum { }
    public enum cwbdtDateSeparatorEnum { cwbdtDateSepNotSpecified }
    public enum cwbdtExistingOutputFileEnum { }
    public enum cwbdtFDFFormatEnum { }
    public enum cwbdtHTMLConversionTypeEnum { }
    public enum cwbdtObjectAuthorityEnum { cwbdtObjAuthReadWrite }
    public enum cwbdtSortSequenceTypeEnum { }
    public enum cwbdtTimeFormatEnum { }
    public enum cwbdtTimeSeparatorEnum { cwbdtTimeSepNotSpecified }
    public enum cwbdtTransferStatusEnum { }

    public interface DataQueueSenderInfo { }
    public interface DatabaseDataErrors { }
    public interface DatabaseDownloadHTMLOptions { }
    public interface DatabaseDownloadPCFile { }
    public interface DatabaseDownloadRequest { }
    public interface DatabaseFormatOptions { }
    public interface DatabaseQuerySettings { }
    public interface DatabaseTransferResults { }
    public interface DatabaseUploadBIFFOptions { }
    public interface DatabaseUploadPCFile { }
    public interface DatabaseUploadRequest { }
    public interface DatabaseUserLibraryList { }
    public interface DoubleConverter { }
    public interface Error { }
    public interface Errors { }
    public interface FloatConverter { }
    public interface LongConverter { }
    public interface PackedConverter { }
    public interface Program { }
    public interface ProgramParameter { }
    public interface ProgramParameters { }
    public interface ShortConverter { }
    public interface StructureField { }
    public interface StructureFields { }
    public interface SystemNames { }
    public interface ZonedConverter { }
    public interface IcwbxDatabaseFormatOptions { }
    public interface IcwbxDatabaseQuerySettings { }
    public interface IcwbxDatabaseTransferResults { }
    public interface IcwbxDatabaseUploadBIFFOptions2 { }
    public interface IcwbxDatabaseUploadPCFile { }

    public interface IcwbxDatabaseUploadBIFFOptions
    {
        bool UploadExtraSheets { get; set; }
        bool AsyncRequestActive { set; }
        uint SendInfo { set; }
    }
}
