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
    public class KeyedDataQueueClass : IcwbxKeyedDataQueue, KeyedDataQueue
    {
        readonly HostDataQueue host = new HostDataQueue(true);
        public virtual string LibraryName { get => host.LibraryName; set => host.LibraryName = value; }
        public virtual string QueueName { get => host.QueueName; set => host.QueueName = value; }
        public virtual AS400System system { get => host.system; set => host.system = value; }
        public virtual bool Exists => host.Exists;

        /// <summary>
        /// Create a new keyed data queue
        /// </summary>
        /// <param name="dqAttributes">
        /// Queue attributes
        /// </param>
        [DispId(4)]
        public virtual void Create([MarshalAs(UnmanagedType.Interface), In()] DataQueueAttributes dqAttributes) => host.Create(dqAttributes);
        
        /// <summary>
        /// Delete the queue
        /// </summary>
        [DispId(5)]
        public virtual void Delete() => host.Delete();
        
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
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual object Peek([MarshalAs(UnmanagedType.Struct), In(), Out()] ref object keyValue, [Optional()] [DefaultParameterValue(cwbdqSearchOrderEnum.cwbdqEqual)] [In()] cwbdqSearchOrderEnum searchOrder, [Optional()] [DefaultParameterValue((System.Int32)(0))] [In()] int waitTime, [MarshalAs(UnmanagedType.Struct), Optional(), Out()] out object senderInfo) { senderInfo = null; return host.Receive(false, ref keyValue, (int)searchOrder, waitTime); }
        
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
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual object Read([MarshalAs(UnmanagedType.Struct), In(), Out()] ref object keyValue, [Optional()] [DefaultParameterValue(cwbdqSearchOrderEnum.cwbdqEqual)] [In()] cwbdqSearchOrderEnum searchOrder, [Optional()] [DefaultParameterValue((System.Int32)(0))] [In()] int waitTime, [MarshalAs(UnmanagedType.Struct), Optional(), Out()] out object senderInfo) { senderInfo = null; return host.Receive(true, ref keyValue, (int)searchOrder, waitTime); }
        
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
        public virtual void Write([MarshalAs(UnmanagedType.Struct), In()] object dqData, [MarshalAs(UnmanagedType.Struct), In()] object keyValue, [In()] bool commitBeforeReturn = true) => host.Write(dqData, keyValue, commitBeforeReturn);
        
        /// <summary>
        /// Remove all the queue entries
        /// </summary>
        [DispId(9)]
        public virtual void Clear() => host.Clear(null);
        
        /// <summary>
        /// Remove all the queue entries with a specified key
        /// </summary>
        /// <param name="keyValue">
        /// Queue entry key
        /// </param>
        [DispId(10)]
        public virtual void ClearKey([MarshalAs(UnmanagedType.Struct), In()] object keyValue) => host.Clear(keyValue);
        
        /// <summary>
        /// Get the queue's attributes
        /// </summary>
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual DataQueueAttributes QueryAttributes() => host.QueryAttributes();
    }
}
#pragma warning restore 1591
