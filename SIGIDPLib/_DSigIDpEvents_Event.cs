namespace SIGIDPLib {
    using System.Runtime.InteropServices;

    /// <summary>
    /// Managed event interface for _DSigIDpEvents; _DSigIDpEvents_EventProvider connects it to the
    /// control. The source interface has no events, so neither has this one.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(_DSigIDpEvents), typeof(_DSigIDpEvents_EventProvider))]
    public interface _DSigIDpEvents_Event {
    }
}
