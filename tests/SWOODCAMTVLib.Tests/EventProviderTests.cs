/*
 * Checks that the event provider built over a connection point container advises one sink per
 * handler. Each sink passes on only the event of the handler it was made for. The fake Control
 * plays the control's side: it records the interface asked for and stores each advised sink under
 * a new cookie. The test fires events straight at those stored sinks.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices.ComTypes;
using SWOODCAMTVLib;
using Xunit;

namespace SWOODCAMTVLib.Tests
{
    public class EventProviderTests
    {
        // The control's side: one connection point that keeps the advised sinks by cookie.
        class Control : IConnectionPointContainer, IConnectionPoint
        {
            /// <summary>
            /// Holds the interface id the provider asked for, so the test can compare it with the
            /// events interface.
            /// </summary>
            public Guid AskedIID;
            public Dictionary<int, _DSWOODCAMTVEvents> Sinks = new Dictionary<int, _DSWOODCAMTVEvents>();
            int lastCookie;

            public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) { AskedIID = riid; ppCP = this; }
            /// <summary>
            /// Cookies start at 1 and only grow. The cast makes Advise throw if the provider hands
            /// over a sink that does not implement the events interface.
            /// </summary>
            public void Advise(object pUnkSink, out int pdwCookie) { pdwCookie = ++lastCookie; Sinks.Add(pdwCookie, (_DSWOODCAMTVEvents)pUnkSink); }
            public void Unadvise(int dwCookie) { Sinks.Remove(dwCookie); }
            /// <summary>
            /// These members throw, so the test fails if the provider ever calls them.
            /// </summary>
            public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotSupportedException(); }
            public void GetConnectionInterface(out Guid pIID) { throw new NotSupportedException(); }
            public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { throw new NotSupportedException(); }
            public void EnumConnections(out IEnumConnections ppEnum) { throw new NotSupportedException(); }
        }

        [Fact]
        public void EachHandlerGetsItsOwnSink()
        {
            var control = new Control();
            _DSWOODCAMTVEvents_Event events = new _DSWOODCAMTVEvents_EventProvider(control);
            var dada = new List<int>();
            var deleted = new List<int>();
            _DSWOODCAMTVEvents_OnDadaEventHandler onDada = i => dada.Add(i);
            _DSWOODCAMTVEvents_OnItemDeletedEventHandler onDeleted = i => deleted.Add(i);

            events.OnDada += onDada;
            events.OnItemDeleted += onDeleted;
            Assert.Equal(typeof(_DSWOODCAMTVEvents).GUID, control.AskedIID);
            // Two handlers on two different events give two separate sinks rather than one shared
            // sink.
            Assert.Equal(2, control.Sinks.Count);

            // The control fires OnDada to every advised sink: only the OnDada handler hears it.
            foreach (var sink in control.Sinks.Values)
                sink.OnDada(7);
            Assert.Equal(new[] { 7 }, dada);
            Assert.Empty(deleted);

            // Removing the handler must unadvise its own sink, so the sink made for OnItemDeleted
            // is the one left.
            events.OnDada -= onDada;
            var left = Assert.Single(control.Sinks.Values);
            // The remaining sink ignores OnDada, so the list keeps only the earlier 7.
            left.OnDada(8);
            left.OnItemDeleted(3);
            Assert.Equal(new[] { 7 }, dada);
            Assert.Equal(new[] { 3 }, deleted);
        }
    }
}
