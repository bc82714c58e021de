#pragma warning disable 1591

namespace cwbx
{
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System.Reflection;
    using System;
    
    
    /// <summary>
    /// Host system connection object. The default member is SystemName, so late-bound access to the
    /// object yields its name.
    /// </summary>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("86F9DB11-15D5-11D2-849C-0004AC94E175")]
    [DefaultMember("SystemName")]
    public interface IcwbxSystem
    {
        /// <summary>
        /// Sets which configured system this object refers to; connect and sign-on calls act on
        /// that system.
        /// </summary>
        [DispId(23)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Define([MarshalAs(UnmanagedType.BStr), In()] string SystemName);
        
        /// <summary>
        /// Defines a system under the given name while copying its settings from an existing system
        /// object.
        /// </summary>
        [DispId(24)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void DefineLike([MarshalAs(UnmanagedType.BStr), In()] string SystemName, [MarshalAs(UnmanagedType.Interface), In()] AS400System system);
        
        /// <summary>
        /// Each service is connected separately, so a call needs the service it uses to be
        /// connected.
        /// </summary>
        [DispId(25)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Connect([In()] cwbcoServiceEnum service);
        
        /// <summary>
        /// Returns a bool, unlike IsConnected, which returns an int status.
        /// </summary>
        [DispId(26)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Verify([In()] cwbcoServiceEnum service);
        
        [DispId(27)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Disconnect([In()] cwbcoServiceEnum service);
        
        /// <summary>
        /// Returns an int status code rather than a bool; test it against the library's status
        /// values, not against zero alone.
        /// </summary>
        [DispId(28)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int IsConnected([In()] cwbcoServiceEnum service);
        
        [DispId(29)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Signon();
        
        /// <summary>
        /// Validates a user ID and password pair; the password goes over COM as a plain BSTR.
        /// </summary>
        [DispId(30)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void VerifyUserIDPassword([MarshalAs(UnmanagedType.BStr), In()] string UserID, [MarshalAs(UnmanagedType.BStr), In()] string Password);
        
        /// <summary>
        /// Changes the password for the given user; the old password has to match for the change to
        /// take effect.
        /// </summary>
        [DispId(31)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ChangePassword([MarshalAs(UnmanagedType.BStr), In()] string UserID, [MarshalAs(UnmanagedType.BStr), In()] string oldPassword, [MarshalAs(UnmanagedType.BStr), In()] string newPassword);
    }
    
    /// <summary>
    /// Wrapper for a keyed data queue. Keys and data are VARIANT byte arrays, usually produced by
    /// the converter classes.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("86F9DB1A-15D5-11D2-849C-0004AC94E175")]
    [DefaultMember("QueueName")]
    [ComImport()]
    public class KeyedDataQueueClass : IcwbxKeyedDataQueue, KeyedDataQueue
    {
        /// <summary>
        /// Create a new keyed data queue
        /// </summary>
        /// <param name="dqAttributes">
        /// Queue attributes
        /// </param>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Create([MarshalAs(UnmanagedType.Interface), In()] DataQueueAttributes dqAttributes);
        
        /// <summary>
        /// Delete the queue
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Delete();
        
        /// <summary>
        /// Get the data for a queue entry without removing the entry from the queue
        /// </summary>
        /// <param name="keyValue">
        /// Entry key
        /// </param>
        /// <param name="searchOrder">
        /// OPTIONAL - Default value: cwbdqSearchOrderEnum.cwbdqEqual
        /// Search attribute
        /// </param>
        /// <param name="waitTime">
        /// OPTIONAL - Default value: 0
        /// Seconds to wait for queue entry to appear
        /// </param>
        /// <param name="senderInfo">
        /// OPTIONAL
        /// Sender information
        /// </param>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Peek([MarshalAs(UnmanagedType.Struct), In(), Out()] ref object keyValue, [Optional()] [DefaultParameterValue(cwbdqSearchOrderEnum.cwbdqEqual)] [In()] cwbdqSearchOrderEnum searchOrder, [Optional()] [DefaultParameterValue((System.Int32)(0))] [In()] int waitTime, [MarshalAs(UnmanagedType.Struct), Optional(), Out()] out object senderInfo);
        
        /// <summary>
        /// Get the data for a queue entry
        /// </summary>
        /// <param name="keyValue">
        /// Entry key
        /// </param>
        /// <param name="searchOrder">
        /// OPTIONAL - Default value: cwbdqSearchOrderEnum.cwbdqEqual
        /// Search attribute
        /// </param>
        /// <param name="waitTime">
        /// OPTIONAL - Default value: 0
        /// Seconds to wait for queue entry to appear
        /// </param>
        /// <param name="senderInfo">
        /// OPTIONAL
        /// Sender information
        /// </param>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Read([MarshalAs(UnmanagedType.Struct), In(), Out()] ref object keyValue, [Optional()] [DefaultParameterValue(cwbdqSearchOrderEnum.cwbdqEqual)] [In()] cwbdqSearchOrderEnum searchOrder, [Optional()] [DefaultParameterValue((System.Int32)(0))] [In()] int waitTime, [MarshalAs(UnmanagedType.Struct), Optional(), Out()] out object senderInfo);
        
        /// <summary>
        /// Write a new entry in the queue
        /// </summary>
        /// <param name="dqData">
        /// Queue entry data
        /// </param>
        /// <param name="keyValue">
        /// Queue entry key
        /// </param>
        /// <param name="commitBeforeReturn">
        /// True to commit before return
        /// </param>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Write([MarshalAs(UnmanagedType.Struct), In()] object dqData, [MarshalAs(UnmanagedType.Struct), In()] object keyValue, [In()] bool commitBeforeReturn = true);
        
        /// <summary>
        /// Remove all the queue entries
        /// </summary>
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Remove all the queue entries with a specified key
        /// </summary>
        /// <param name="keyValue">
        /// Queue entry key
        /// </param>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ClearKey([MarshalAs(UnmanagedType.Struct), In()] object keyValue);
        
        /// <summary>
        /// Get the queue's attributes
        /// </summary>
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern DataQueueAttributes QueryAttributes();
    }
}
#pragma warning restore 1591
