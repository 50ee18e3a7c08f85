/*
 * Bridges managed event subscribers to the COM object's outgoing event interface. The constructor
 * keeps the object as a connection point container. Init looks up the connection point and starts
 * an empty list of sink helpers. Finalize tears down those registrations by their cookies.
 */
namespace SIGIDPLib {
    using System;
    using System.Runtime.InteropServices;
    using System.Collections;

    internal sealed partial class _DSigIDpEvents_EventProvider : _DSigIDpEvents_Event, IDisposable {
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private UCOMIConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            // This is the IID of the outgoing interface whose connection point is requested.
            Guid aGuid = new Guid(0x72D74CC9, 0x13AB, 0x4D94, 0x96, 0x17, 0xD2, 0xA0, 0x8D, 0x70, 0x2C, 0x7E);
            m_ConnectionPointContainer.FindConnectionPoint(ref aGuid, out m_ConnectionPoint);
            m_aEventSinkHelpers = new ArrayList();
        }

        public _DSigIDpEvents_EventProvider(Object ContainerObject)
        {
            m_ConnectionPointContainer = (UCOMIConnectionPointContainer) ContainerObject;
        }

        public void Dispose() {
            Finalize();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Unadvises every sink helper from the connection point and releases the connection
        /// point; nothing is held when Init never ran.
        /// </summary>
        public void Finalize() {
            if (m_ConnectionPoint == null) {
                return;
            }
            foreach (_DSigIDpEvents_SinkHelper aSinkHelper in m_aEventSinkHelpers) {
                m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);
            }
            m_aEventSinkHelpers.Clear();
            Marshal.ReleaseComObject(m_ConnectionPoint);
            // Nulling the field makes a second Dispose or Finalize return early at the null check.
            m_ConnectionPoint = null;
        }
    }
}
