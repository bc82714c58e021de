namespace cwbx {
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("86F9DB14-15D5-11D2-849C-0004AC94E175")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface DataQueue {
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
    [ComImport]
    [DefaultMember("QueueName")]
    [Guid("86F9DB16-15D5-11D2-849C-0004AC94E175")]
    public class DataQueueClass : IcwbxDataQueue, DataQueue {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Create([In] [Optional] [MarshalAs(UnmanagedType.Interface)] DataQueueAttributes dqAttributes);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void Delete();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Peek([In] [Optional] [DefaultParameterValue(0)] int waitTime, [Optional] [MarshalAs(UnmanagedType.Struct)] out object senderInfo);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Read([In] [Optional] [DefaultParameterValue(0)] int waitTime, [Optional] [MarshalAs(UnmanagedType.Struct)] out object senderInfo);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void Write([In] [MarshalAs(UnmanagedType.Struct)] object dqData, [In] bool commitBeforeReturn = true);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern DataQueueAttributes QueryAttributes();
    }
}
