/*
 * Event data for a position change that carries either a numeric Delta or a double-click flag,
 * depending on which constructor is used; the value not given stays at 0 or false.
 */
using System;

namespace SolraDex.AlyCE.UI.Common.EventsArgs
{
    public class PositionChangedEventArgs : EventArgs
    {
        public PositionChangedEventArgs(bool doubleClickChangePosition)
        {
            DoubleClickChangePosition = doubleClickChangePosition;
        }

        public PositionChangedEventArgs(int delta)
        {
            Delta = delta;
        }

        public int Delta { get; private set; }
        public bool DoubleClickChangePosition { get; private set; }                
    }
}
