/*
 * Event arguments that carry one of three drive change kinds: added, about to be removed, or
 * removed.
 */
using System;

namespace DalleLix
{
    class DriveDetectorEventArgs : EventArgs
    {
        public enum EventType
        {
            ADDED,
            GOINGTOREMOVE,
            REMOVED
        }

        private EventType m_EventType;

        public EventType Type
        {
            get { return m_EventType; }
            set { m_EventType = value; }
        }
    }
}
