/*
 * Declares an IUnknown-based COM callback interface through which a handler can change a command's
 * flags and supply menu text.
 */
namespace SolidEdgeFramework
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType(TypeLibTypeFlags.FOleAutomation), Guid("D5DFDEE6-4B6D-4527-961D-95C3B227D7A7"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    public interface ISEApplicationEventsEx
    {
        /// <summary>
        /// CommandFlags is passed in and returned by reference; MenuItemTextD is returned as a COM
        /// BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnCommandUpdateUI([In] int CommandID, [In, Out] ref int CommandFlags, [Out, MarshalAs(UnmanagedType.BStr)] out string MenuItemTextD);
    }
}
