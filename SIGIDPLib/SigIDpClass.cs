/*
 * Exposes a creatable COM control to managed code. Constructing SigIDpClass creates the native
 * object registered under its Guid, and each extern member forwards its call to that object, with
 * arguments and results marshaled as declared. Because the class also implements the event
 * interface, event subscriptions reach the object's outgoing _DSigIDpEvents interface through
 * connection points.
 */
namespace SIGIDPLib {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("SIGIDPLib._DSigIDpEvents\0\0")]
    [Guid("F79E8EA0-A08E-44B0-BB42-58FDB7E4B49D")]
    public class SigIDpClass : _DSigIDp, SigIDp, _DSigIDpEvents_Event {

        /// <summary>
        /// PreserveSig keeps the declared short as the result rather than treating it as an
        /// HRESULT, so callers get the native value unchecked.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern short CloseDevice();

        /// <summary>
        /// A null path goes across as a null BSTR; managed code does no checks on it.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern short CreateBmp([MarshalAs(UnmanagedType.BStr)] string filepath);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short CreateJpg([MarshalAs(UnmanagedType.BStr)] string filepath);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern short CreateTif([MarshalAs(UnmanagedType.BStr)] string filepath);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern int GetDialogDelay();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern short InitDevice();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void SetDialogDelay(int milliseconds);

        /// <summary>
        /// The result arrives as a VARIANT unpacked into object, so callers must cast it to
        /// whatever the native side stored.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object BmpBufferBytes();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern void SetLowResInclusion(bool state);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(10)]
        public virtual extern bool GetLowResInclusion();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern void SetLowResInclusionFilepath([MarshalAs(UnmanagedType.BStr)] string filepath);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(12)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetLowResInclusionFilepath();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(13)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object BmpBufferBytesLowRes();

        /// <summary>
        /// -552 is the standard DISPID_ABOUTBOX, which containers invoke to show the control's
        /// About dialog.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-552)]
        public virtual extern void AboutBox();
    }
}
