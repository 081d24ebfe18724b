/*
 * Bridges a COM event source to .NET delegate subscription. Each add method advises one new sink
 * helper object on the source's connection point and keeps the cookie it gets back. Each remove
 * method finds the helper holding an equal delegate, unadvises it by that cookie and drops it from
 * the list. Init looks up the connection point lazily on the first add. The last removal releases
 * it, and the next add repeats the lookup. Every add and remove method shares the helper list and
 * the connection point, and each holds the lock on this instance for its whole body.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices.ComTypes;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.XDoc
{
    internal sealed partial class _ICscXDocumentEvents_EventProvider: _ICscXDocumentEvents_Event ,IDisposable
    {
        // If m_aEventSinkHelpers is empty, time to undo the sink
        ArrayList m_aEventSinkHelpers = null;

        // The Connection Point for our event interface
        IConnectionPoint m_ConnectionPoint = null;

        /// <summary>
        /// Kept for the whole lifetime of the provider, unlike m_ConnectionPoint. Init queries it
        /// again each time the subscriptions have dropped to none and both shared fields were
        /// reset.
        /// </summary>
        IConnectionPointContainer m_ConnectionPointContainer = null;
        /// <summary>
        /// Only casts the argument; no COM call happens until the first add. An object that does
        /// not implement IConnectionPointContainer makes the cast throw InvalidCastException here.
        /// A null argument passes the cast and only fails later, when Init calls
        /// FindConnectionPoint on it.
        /// </summary>
        public _ICscXDocumentEvents_EventProvider(Object RCWConnectionPointContainer)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)RCWConnectionPointContainer;
        }
        /// <summary>
        /// Called only from the add methods, under the lock, when m_ConnectionPoint is null. It
        /// asks the container for the connection point of the event interface identified by the
        /// GUID below and starts a fresh, empty helper list. The last removal resets both fields
        /// together, so every Init begins from the same state as a new provider. Each add call then
        /// appends its own helper, so the list holds one entry per subscription.
        /// </summary>
        void Init()
        {
            // Guid(byte[]) needs exactly 16 bytes, in the layout Guid.ToByteArray produces; any
            // other length throws ArgumentException.
            Guid IID_ICscXDocumentEvents = new Guid(new byte[] { 0x16, 0x2b, 0xec, 0xf7, 0x83, 0xd0, 0xd0, 0x40, 0xb4, 0x7c, 0xe6, 0x46, 0x21, 0xe, 0xa, 0x38 });
            IConnectionPoint tmp = null;
            // The IID goes by ref because the COM signature passes a pointer to it. A failing
            // result from the container surfaces as an exception before either shared field is
            // assigned.
            m_ConnectionPointContainer.FindConnectionPoint(ref IID_ICscXDocumentEvents, out tmp);
            // Assigning through a local makes m_ConnectionPoint non-null only after the lookup
            // returns. A thrown lookup leaves it null, so the next add calls Init again.
            m_ConnectionPoint = tmp;
            // There is one sink per event pair (add, remove)
            m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Subscribes h to FieldTextChanged by advising a helper of its own. Adding the same
        /// handler twice gives two helpers, two cookies and two callbacks per event, and it takes
        /// two removes to undo.
        /// </summary>
        public void add_FieldTextChanged(_ICscXDocumentEvents_FieldTextChangedEventHandler h)
        {
            // Locks this instance so that concurrent adds and removes for any event never see the
            // list or the connection point half updated. Enter sits before try, so Exit runs only
            // when the lock was actually taken.
            System.Threading.Monitor.Enter(this);
            try
            {
                // A null connection point means either that no add has run yet or that the last
                // handler was removed. In both cases Init rebuilds it together with the list.
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                // Advise hands the helper to the source and returns the cookie identifying this
                // connection. If Advise throws, the helper never reaches the list, while the
                // connection point found by Init stays in place for later adds.
                m_ConnectionPoint.Advise(helper, out cookie);
                // The cookie is stored on the helper because the matching remove needs exactly
                // this value for Unadvise.
                helper.m_dwCookie = cookie;
                helper.m_FieldTextChangedDelegate = h;
                // Adding to the list last keeps it limited to helpers whose Advise succeeded, so
                // every entry carries a cookie that the remove methods can pass to Unadvise.
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Unsubscribes the first helper whose FieldTextChanged delegate equals h. Delegate
        /// equality compares target and method, so a new delegate built from the same method and
        /// instance matches the one that was added. A handler that was never added, or a call
        /// before any add, changes nothing.
        /// </summary>
        public void remove_FieldTextChanged(_ICscXDocumentEvents_FieldTextChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // The list is null before the first add and after the last handler is removed;
                // this guard turns removal into a no-op in those states.
                if (m_aEventSinkHelpers != null)
                {
                    // Count is read once. It still works as the loop bound because RemoveAt is
                    // always followed by break, so indexes never shift under a running scan. The
                    // same pre-removal value feeds the teardown test below.
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Helpers created by other add methods do not get this slot set by this
                        // class, so the null check skips them and only FieldTextChanged
                        // subscriptions can match.
                        if (helper.m_FieldTextChangedDelegate != null && helper.m_FieldTextChangedDelegate.Equals(h))
                        {
                            // The helper leaves the list before Unadvise runs. If Unadvise throws,
                            // the entry is already gone and the finally still releases the lock.
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // cnt is the count before RemoveAt, so 1 means the list is now empty.
                            // Example: add A, then add B, gives two helpers. Removing A sees cnt 2
                            // and keeps the connection point. Removing B sees cnt 1, releases it
                            // and nulls both fields, so a later add starts again with Init.
                            if (cnt == 1)
                            {
                                // ReleaseComObject drops this provider's reference on the
                                // connection point's runtime callable wrapper. Nulling the field
                                // right after keeps that wrapper from being used again.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // Stops at the first match, so if h was added several times, each call
                            // removes only one of its subscriptions.
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same steps as the FieldTextChanged add, with h stored in the FieldStateChanged slot. The
        /// helper shares the single connection point and list with subscribers to every other
        /// event.
        /// </summary>
        public void add_FieldStateChanged(_ICscXDocumentEvents_FieldStateChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                // Each Advise returns its own cookie, so helpers for different events on the same
                // connection point are told apart by cookie rather than by event.
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_FieldStateChangedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Matches only on the FieldStateChanged slot. A handler that was added for another event
        /// finds nothing here, and every subscription stays in place.
        /// </summary>
        public void remove_FieldStateChanged(_ICscXDocumentEvents_FieldStateChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_FieldStateChangedDelegate != null && helper.m_FieldStateChangedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Teardown happens only when this removal empties the list. While any
                            // other event still has a subscriber, the connection point stays in
                            // use.
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to TableCellTextChanged. When this is the first subscription of any event,
        /// Init runs first and the new helper becomes the list's only entry.
        /// </summary>
        public void add_TableCellTextChanged(_ICscXDocumentEvents_TableCellTextChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The delegate is stored after Advise returns, with the lock still held. The
                // remove methods cannot reach the helper until it is added to the list below.
                helper.m_TableCellTextChangedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes one TableCellTextChanged subscription equal to h and unadvises it by the cookie
        /// stored when it was added.
        /// </summary>
        public void remove_TableCellTextChanged(_ICscXDocumentEvents_TableCellTextChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_TableCellTextChangedDelegate != null && helper.m_TableCellTextChangedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            // Unadvise gets this helper's own cookie, so only the connection made
                            // for this one subscription is broken.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to TableCellStateChanged with its own helper and cookie. A null h is stored
        /// as is and can never be matched by the remove method, which requires a non-null slot.
        /// </summary>
        public void add_TableCellStateChanged(_ICscXDocumentEvents_TableCellStateChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                // m_ConnectionPoint is non-null here. Either it was already set, or Init has just
                // assigned it, since a failed lookup would have thrown before this line.
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_TableCellStateChangedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Scans the shared list in subscription order and removes the earliest
        /// TableCellStateChanged helper equal to h.
        /// </summary>
        public void remove_TableCellStateChanged(_ICscXDocumentEvents_TableCellStateChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_TableCellStateChangedDelegate != null && helper.m_TableCellStateChangedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                // After the release, both shared fields are null together. That is
                                // the state the add methods test when deciding whether Init must
                                // run.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to TableRowAdded. The whole add runs under the lock, COM calls included, so
        /// a slow Advise holds up every other add and remove on this provider.
        /// </summary>
        public void add_TableRowAdded(_ICscXDocumentEvents_TableRowAddedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only this slot is set on the new helper by this method; remove_TableRowAdded
                // relies on it to recognise the entry.
                helper.m_TableRowAddedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes one TableRowAdded subscription equal to h. Called while the list is null, or
        /// with a handler that matches nothing, it returns without any COM call.
        /// </summary>
        public void remove_TableRowAdded(_ICscXDocumentEvents_TableRowAddedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // For a delegate holding several methods, Equals compares the whole
                        // invocation list. A combined handler therefore matches only an equal
                        // combination, not one of its parts.
                        if (helper.m_TableRowAddedDelegate != null && helper.m_TableRowAddedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to TableRowDeleted by advising a fresh helper; the list grows by one entry
        /// for each successful call.
        /// </summary>
        public void add_TableRowDeleted(_ICscXDocumentEvents_TableRowDeletedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_TableRowDeletedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes the first TableRowDeleted helper equal to h and unadvises it. Other helpers,
        /// whatever their event, keep their connections.
        /// </summary>
        public void remove_TableRowDeleted(_ICscXDocumentEvents_TableRowDeletedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_TableRowDeletedDelegate != null && helper.m_TableRowDeletedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: with one TableRowDeleted helper and one FieldChanged
                            // helper, removing the first sees cnt 2 and keeps the connection
                            // point. Only the later FieldChanged removal sees cnt 1 and releases
                            // it.
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to TableRowsCleared. After a full teardown, this call recreates the
        /// connection point and the list through Init before advising.
        /// </summary>
        public void add_TableRowsCleared(_ICscXDocumentEvents_TableRowsClearedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_TableRowsClearedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes one TableRowsCleared subscription equal to h, under the same lock the add
        /// methods take, so it cannot interleave with an Advise in progress.
        /// </summary>
        public void remove_TableRowsCleared(_ICscXDocumentEvents_TableRowsClearedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_TableRowsClearedDelegate != null && helper.m_TableRowsClearedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                // Runs only when cnt was 1, so no helper of any event is left
                                // advised on the wrapper being released.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to DocumentStateChanged with its own advised helper and stored cookie,
        /// sharing the connection point found by the first add.
        /// </summary>
        public void add_DocumentStateChanged(_ICscXDocumentEvents_DocumentStateChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DocumentStateChangedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes the first DocumentStateChanged helper equal to h and unadvises its cookie. If
        /// that leaves the list empty, it also releases the connection point.
        /// </summary>
        public void remove_DocumentStateChanged(_ICscXDocumentEvents_DocumentStateChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_DocumentStateChangedDelegate != null && helper.m_DocumentStateChangedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to DocumentSaved. As with every add, the helper is listed only after Advise
        /// has succeeded.
        /// </summary>
        public void add_DocumentSaved(_ICscXDocumentEvents_DocumentSavedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DocumentSavedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes one DocumentSaved subscription equal to h. Other DocumentSaved handlers, and any
        /// further copies of h, stay advised.
        /// </summary>
        public void remove_DocumentSaved(_ICscXDocumentEvents_DocumentSavedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_DocumentSavedDelegate != null && helper.m_DocumentSavedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to PageStructureChanged, calling Init first when no connection point is
        /// held.
        /// </summary>
        public void add_PageStructureChanged(_ICscXDocumentEvents_PageStructureChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_PageStructureChangedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes the earliest PageStructureChanged helper equal to h. If none matches, the list
        /// and the connection point are left exactly as they were.
        /// </summary>
        public void remove_PageStructureChanged(_ICscXDocumentEvents_PageStructureChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_PageStructureChangedDelegate != null && helper.m_PageStructureChangedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to TableRowMoved with a separate helper, so its callbacks are independent
        /// of any other subscription's.
        /// </summary>
        public void add_TableRowMoved(_ICscXDocumentEvents_TableRowMovedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_TableRowMovedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes one TableRowMoved subscription equal to h and, when it was the last entry of any
        /// event, releases the connection point.
        /// </summary>
        public void remove_TableRowMoved(_ICscXDocumentEvents_TableRowMovedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_TableRowMovedDelegate != null && helper.m_TableRowMovedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to TableRowsSwapped by advising a new helper and recording its cookie
        /// before listing it.
        /// </summary>
        public void add_TableRowsSwapped(_ICscXDocumentEvents_TableRowsSwappedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_TableRowsSwappedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes the first TableRowsSwapped helper equal to h; the break leaves any later helpers
        /// for the same handler in place.
        /// </summary>
        public void remove_TableRowsSwapped(_ICscXDocumentEvents_TableRowsSwappedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_TableRowsSwappedDelegate != null && helper.m_TableRowsSwappedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to DocumentNextValidationInstanceChanged in the same way as every other
        /// event: one lock, a lazy Init, one Advise and one list entry.
        /// </summary>
        public void add_DocumentNextValidationInstanceChanged(_ICscXDocumentEvents_DocumentNextValidationInstanceChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DocumentNextValidationInstanceChangedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes one DocumentNextValidationInstanceChanged subscription equal to h, checking only
        /// that slot on each helper.
        /// </summary>
        public void remove_DocumentNextValidationInstanceChanged(_ICscXDocumentEvents_DocumentNextValidationInstanceChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_DocumentNextValidationInstanceChangedDelegate != null && helper.m_DocumentNextValidationInstanceChangedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to FieldVerifiedChanged with its own helper and cookie on the shared
        /// connection point.
        /// </summary>
        public void add_FieldVerifiedChanged(_ICscXDocumentEvents_FieldVerifiedChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_FieldVerifiedChangedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes the first FieldVerifiedChanged helper equal to h. If the list then holds
        /// nothing, both shared fields are reset for the next Init.
        /// </summary>
        public void remove_FieldVerifiedChanged(_ICscXDocumentEvents_FieldVerifiedChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_FieldVerifiedChangedDelegate != null && helper.m_FieldVerifiedChangedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to DocumentVerifiedChanged, creating the connection point first if no
        /// subscription of any event currently exists.
        /// </summary>
        public void add_DocumentVerifiedChanged(_ICscXDocumentEvents_DocumentVerifiedChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DocumentVerifiedChangedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes one DocumentVerifiedChanged subscription equal to h and unadvises it by its
        /// stored cookie.
        /// </summary>
        public void remove_DocumentVerifiedChanged(_ICscXDocumentEvents_DocumentVerifiedChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_DocumentVerifiedChangedDelegate != null && helper.m_DocumentVerifiedChangedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to FieldChanged. This slot is separate from FieldTextChanged,
        /// FieldStateChanged and FieldVerifiedChanged, and each is subscribed on its own.
        /// </summary>
        public void add_FieldChanged(_ICscXDocumentEvents_FieldChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_FieldChangedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes the first FieldChanged helper equal to h. Handlers for the other field events
        /// are never matched here, even when they are the same delegate.
        /// </summary>
        public void remove_FieldChanged(_ICscXDocumentEvents_FieldChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_FieldChangedDelegate != null && helper.m_FieldChangedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes h to TableCellChanged, which is separate from TableCellTextChanged and
        /// TableCellStateChanged and has its own helper and cookie.
        /// </summary>
        public void add_TableCellChanged(_ICscXDocumentEvents_TableCellChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _ICscXDocumentEvents_SinkHelper helper = new _ICscXDocumentEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_TableCellChangedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes one TableCellChanged subscription equal to h. Releasing the connection point
        /// still depends on the count across all events, not on this event alone.
        /// </summary>
        public void remove_TableCellChanged(_ICscXDocumentEvents_TableCellChangedEventHandler h)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _ICscXDocumentEvents_SinkHelper helper = (_ICscXDocumentEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (helper.m_TableCellChangedDelegate != null && helper.m_TableCellChangedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Only GC.SuppressFinalize runs here. Advised helpers and the connection point stay as
        /// they are, so subscriptions end only through the remove methods.
        /// </summary>
        public void Dispose()
        {
            //Finalize();
            // SuppressFinalize comes after Finalize, so if Finalize throws, the object is still
            // queued for finalization.
            GC.SuppressFinalize(this);
        }
    }
}
