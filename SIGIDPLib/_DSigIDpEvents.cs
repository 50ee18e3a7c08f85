namespace SIGIDPLib {
    using System.Runtime.InteropServices;

    /// <summary>
    /// The control's event source dispinterface. It declares no events, so sinks implement it
    /// with no members.
    /// </summary>
    [ComImport]
    [Guid("72D74CC9-13AB-4D94-9617-D2A08D702C7E")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FHidden)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DSigIDpEvents {
    }
}
