/*
 * A sink object whose public cookie holds the connection-point registration used later to unadvise
 * it.
 */
namespace SIGIDPLib {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _DSigIDpEvents_SinkHelper : _DSigIDpEvents {
        public int m_dwCookie;
        internal _DSigIDpEvents_SinkHelper() {
            m_dwCookie = 0;
        }
    }
}
