/*
 * Declares COM interop types for a callable program, the parameter list passed to its Call, a list
 * of structure fields, and an enumerable collection of system names. Every class here is
 * ComImport, so new activates the COM class registered under its Guid, and each extern member is
 * forwarded by the runtime with no managed body. The three list classes share one enumeration
 * pattern: a restricted GetEnumerator with DispId -4 whose COM enumerator is converted into an
 * IEnumerator, which is what lets foreach walk them. Program.Call takes a ProgramParameters list
 * that the caller builds with Append.
 */
#pragma warning disable 1591

namespace cwbx
{
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System.Reflection;
    using System;
    using System.Collections;
    
    
    /// <summary>
    /// Inheriting IEnumerable lets managed code use foreach on the collection, while the redeclared
    /// GetEnumerator carries the dispatch id and marshaler COM needs. Because this is a ComImport
    /// interface, declaration order is vtable order, so GetEnumerator must stay before Refresh to
    /// match the type library.
    /// </summary>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("FDE7ADB1-1A69-11D2-849C-0004AC94E175")]
    public interface IcwbxSystemNames : System.Collections.IEnumerable
    {
        /// <summary>
        /// DispId -4 is the standard COM dispatch id for a new enumerator. The custom marshaler
        /// wraps the IEnumVARIANT that the COM object returns so that managed code can use it as an
        /// IEnumerator. FRestricted hides the member from scripting clients, which reach it through
        /// For Each instead. The collection classes below repeat this same attribute set, so all of
        /// them enumerate the same way.
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// SystemNamesClass declares Refresh with the same DispId 4. Changing the id in only one of
        /// the two places would leave late-bound callers and the class out of step with each other.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Refresh();
    }
    
    /// <summary>
    /// Program object in CWBX object library
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("86F9DB20-15D5-11D2-849C-0004AC94E175")]
    [DefaultMember("ProgramName")]
    [ComImport()]
    public class ProgramClass : IcwbxProgram, Program
    {
        /// <summary>
        /// Call the program
        /// </summary>
        /// <param name="parameters">
        /// OPTIONAL
        /// Parameters for the call
        /// </param>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Call([MarshalAs(UnmanagedType.Interface), Optional(), In()] ProgramParameters parameters);
    }
    
    /// <summary>
    /// Program Parameters object
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("FDE7ADB4-1A69-11D2-849C-0004AC94E175")]
    [ComImport()]
    public class ProgramParametersClass : IcwbxProgramParameters, ProgramParameters, System.Collections.IEnumerable
    {
        /// <summary>
        /// Enumerator support (called for you)
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Append a parameter to the program parameter list
        /// </summary>
        /// <param name="Name">
        /// Parameter name
        /// </param>
        /// <param name="Type">
        /// Parameter type
        /// </param>
        /// <param name="Length">
        /// OPTIONAL - Default value: 0
        /// Parameter length
        /// </param>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ProgramParameter Append([MarshalAs(UnmanagedType.BStr), In()] string Name, [In()] cwbrcParameterTypeEnum Type, [In()] [Optional()] [DefaultParameterValue((System.Int32)(0))] int Length);
        
        /// <summary>
        /// Clear the list
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
    }
    
    /// <summary>
    /// Structure Fields object
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("FDE7ADBA-1A69-11D2-849C-0004AC94E175")]
    [ComImport()]
    public class StructureFieldsClass : IcwbxStructureFields, StructureFields, System.Collections.IEnumerable
    {
        /// <summary>
        /// Enumerator support (called for you)
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Append a new structure field object to the list
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern StructureField Append([MarshalAs(UnmanagedType.BStr), In()] string Name, [In()] int Length);
        
        /// <summary>
        /// Clear the list
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
    }
    
    /// <summary>
    /// System Name Collection object
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("FDE7ADB2-1A69-11D2-849C-0004AC94E175")]
    [ComImport()]
    public class SystemNamesClass : IcwbxSystemNames, SystemNames, System.Collections.IEnumerable
    {
        /// <summary>
        /// Enumerator support (called for you)
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Rebuild the collection (enumeration)
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Refresh();
    }
}
#pragma warning restore 1591
