namespace SIGIDPLib {
    using System.Runtime.InteropServices;

    /// <summary>
    /// Coclass interface: the control's default interface plus its events, created through
    /// SigIDpClass.
    /// </summary>
    [ComImport]
    [Guid("9964DB9D-97DE-482D-BBB2-B4D8AC3E58F5")]
    [CoClass(typeof(SigIDpClass))]
    public interface SigIDp : _DSigIDp, _DSigIDpEvents_Event {
    }
}
