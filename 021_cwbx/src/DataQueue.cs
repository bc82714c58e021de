/*
 * Presents a data queue through a COM dual interface but implements it in managed code.
 * DataQueueClass holds one HostDataQueue and forwards every property and method to it. Because the
 * interface carries CoClass, C# code can write new DataQueue() and receive a DataQueueClass. The
 * extra arguments the host takes, such as a key, a key length or a second Write value, are fixed
 * here to null or 0, so keyed access is not exposed through this type.
 */
namespace cwbx {
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("86F9DB14-15D5-11D2-849C-0004AC94E175")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    [CoClass(typeof(DataQueueClass))]
    public interface DataQueue {
        string LibraryName { get; set; }
        string QueueName { get; set; }
        AS400System system { get; set; }
        bool Exists { get; }

        [DispId(4)]
        void Create([In] [Optional] [MarshalAs(UnmanagedType.Interface)] DataQueueAttributes dqAttributes);

        [DispId(5)]
        void Delete();

        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Peek([In] [Optional] [DefaultParameterValue(0)] int waitTime, [Optional] [MarshalAs(UnmanagedType.Struct)] out object senderInfo);

        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Read([In] [Optional] [DefaultParameterValue(0)] int waitTime, [Optional] [MarshalAs(UnmanagedType.Struct)] out object senderInfo);

        [DispId(8)]
        void Write([In] [MarshalAs(UnmanagedType.Struct)] object dqData, [In] bool commitBeforeReturn = true);

        [DispId(9)]
        void Clear();

        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        DataQueueAttributes QueryAttributes();
    }

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [DefaultMember("QueueName")]
    [Guid("86F9DB16-15D5-11D2-849C-0004AC94E175")]
    public class DataQueueClass : IcwbxDataQueue, DataQueue {
        /// <summary>
        /// Created once per instance and never replaced, so all settings and calls on one
        /// DataQueueClass act on the same host object. The constructor flag is always false.
        /// </summary>
        readonly HostDataQueue host = new HostDataQueue(false);
        public virtual string LibraryName { get => host.LibraryName; set => host.LibraryName = value; }
        public virtual string QueueName { get => host.QueueName; set => host.QueueName = value; }
        public virtual AS400System system { get => host.system; set => host.system = value; }
        public virtual bool Exists => host.Exists;

        [DispId(4)]
        public virtual void Create([In] [Optional] [MarshalAs(UnmanagedType.Interface)] DataQueueAttributes dqAttributes) => host.Create(dqAttributes);

        [DispId(5)]
        public virtual void Delete() => host.Delete();

        /// <summary>
        /// Calls Receive with false as its first argument, a null key and length 0. senderInfo is
        /// always returned as null, whatever the host reads.
        /// </summary>
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual object Peek([In] [Optional] [DefaultParameterValue(0)] int waitTime, [Optional] [MarshalAs(UnmanagedType.Struct)] out object senderInfo) { senderInfo = null; object key = null; return host.Receive(false, ref key, 0, waitTime); }

        /// <summary>
        /// Identical to Peek except that true is passed as the first Receive argument. senderInfo
        /// is again always null.
        /// </summary>
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual object Read([In] [Optional] [DefaultParameterValue(0)] int waitTime, [Optional] [MarshalAs(UnmanagedType.Struct)] out object senderInfo) { senderInfo = null; object key = null; return host.Receive(true, ref key, 0, waitTime); }

        /// <summary>
        /// commitBeforeReturn defaults to true and is forwarded as given. The middle host argument
        /// is always null.
        /// </summary>
        [DispId(8)]
        public virtual void Write([In] [MarshalAs(UnmanagedType.Struct)] object dqData, [In] bool commitBeforeReturn = true) => host.Write(dqData, null, commitBeforeReturn);

        /// <summary>
        /// Passes null to the host's Clear, so no key is supplied.
        /// </summary>
        [DispId(9)]
        public virtual void Clear() => host.Clear(null);

        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual DataQueueAttributes QueryAttributes() => host.QueryAttributes();
    }
}
