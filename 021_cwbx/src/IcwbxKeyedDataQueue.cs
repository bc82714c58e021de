/*
 * Dual COM interface for a keyed data queue: create or delete the queue, write entries with a key,
 * read or peek by key, and clear either all entries or one key's entries. Create takes a
 * DataQueueAttributes object, and QueryAttributes returns one.
 */
namespace cwbx
{
  using System.Reflection;
  using System.Runtime.InteropServices;

  [ComImport]
  [Guid("86F9DB19-15D5-11D2-849C-0004AC94E175")]
  [DefaultMember("QueueName")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxKeyedDataQueue
  {
    [DispId(4)]
    void Create([In][MarshalAs(UnmanagedType.Interface)] DataQueueAttributes dqAttributes);

    [DispId(5)]
    void Delete();

    /// <summary>
    /// keyValue is passed by reference in both directions, so the callee can write a key back into
    /// it. searchOrder defaults to cwbdqEqual and waitTime defaults to 0; senderInfo may be
    /// omitted.
    /// </summary>
    [DispId(6)]
    [return: MarshalAs(UnmanagedType.Struct)]
    object Peek([In][Out][MarshalAs(UnmanagedType.Struct)] ref object keyValue, [In][Optional][DefaultParameterValue(cwbdqSearchOrderEnum.cwbdqEqual)] cwbdqSearchOrderEnum searchOrder, [In][Optional][DefaultParameterValue(0)] int waitTime, [Optional][MarshalAs(UnmanagedType.Struct)] out object senderInfo);

    /// <summary>
    /// Takes the same parameters as Peek, with the same defaults and the same by-reference key.
    /// </summary>
    [DispId(7)]
    [return: MarshalAs(UnmanagedType.Struct)]
    object Read([In][Out][MarshalAs(UnmanagedType.Struct)] ref object keyValue, [In][Optional][DefaultParameterValue(cwbdqSearchOrderEnum.cwbdqEqual)] cwbdqSearchOrderEnum searchOrder, [In][Optional][DefaultParameterValue(0)] int waitTime, [Optional][MarshalAs(UnmanagedType.Struct)] out object senderInfo);

    /// <summary>
    /// commitBeforeReturn defaults to true when the caller omits it.
    /// </summary>
    [DispId(8)]
    void Write([In][MarshalAs(UnmanagedType.Struct)] object dqData, [In][MarshalAs(UnmanagedType.Struct)] object keyValue, [In] bool commitBeforeReturn = true);

    [DispId(9)]
    void Clear();

    [DispId(10)]
    void ClearKey([In][MarshalAs(UnmanagedType.Struct)] object keyValue);

    [DispId(11)]
    [return: MarshalAs(UnmanagedType.Interface)]
    DataQueueAttributes QueryAttributes();
  }
}
