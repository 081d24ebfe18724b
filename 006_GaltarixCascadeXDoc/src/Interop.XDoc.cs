#pragma warning disable 1591

namespace Galtarix.Cascade.XDoc {
    using System;
    
    
    /// <summary>
    ///The CscXFolderEvents_EventProvider type represents the _ICscXFolderEvents event source for the type.
    ///</summary>
    internal sealed partial class _ICscXFolderEvents_EventProvider : _ICscXFolderEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Set once by the constructor and kept for the provider's whole life, so Init can look the
        /// connection point up again after the last handler has been removed and the connection
        /// released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Holds one _ICscXFolderEvents_SinkHelper per successful add_ call, in subscription order.
        /// It is null before the first add_ and again after the removal that empties it, which is
        /// why every remove_ tests it for null before scanning.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Null means not connected, and every add_ uses that null test to decide whether Init must
        /// run. It is assigned and cleared together with the helper list, so the two are either
        /// both null or both set.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        ///Initialization method for the CscXFolderEvents_EventProvider type.
        ///</summary>
        private void Init() {
            // Filled by FindConnectionPoint. If that call throws, neither field below is assigned,
            // m_ConnectionPoint stays null and the next add_ simply tries Init again.
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Interface ID of the outgoing event interface, built from its 16 raw bytes in the
            // layout the Guid(byte[]) constructor expects. It must match an interface the host
            // advertises, or the lookup below fails.
            System.Guid g_IID_ICscXFolderEvents_WRAPPER = new System.Guid(new byte[] {  
                    130,  
                    232,  
                    175,  
                    217,  
                    125,  
                    33,  
                    163,  
                    72,  
                    164,  
                    130,  
                    46,  
                    228,  
                    226,  
                    64,  
                    169,  
                    170});
            // Asks the host for the connection point matching that ID. A failing HRESULT surfaces
            // as a COMException that propagates out of the calling add_ after its finally has
            // released the lock.
            m_ConnectionPointContainer.FindConnectionPoint(ref g_IID_ICscXFolderEvents_WRAPPER, out pCP);
            m_ConnectionPoint = pCP;
            // A new list replaces the field. Init runs only while m_ConnectionPoint is null, which
            // is also exactly when the list is null, so no live helper is ever dropped here.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentStateChanged(_ICscXFolderEvents_DocumentStateChangedEventHandler handler) {
            // Locks on the provider object itself, so subscribe and unsubscribe calls on one
            // instance run one at a time. Enter is outside the try, so a failed Enter never
            // reaches the matching Exit.
            System.Threading.Monitor.Enter(this);
            try {
                // Lazy connect: the first subscription, or the first one after every handler was
                // removed, looks up the connection point and creates the helper list.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // Every subscription gets its own sink object and its own COM connection, so three
                // handlers mean three Advise calls and three cookies. The helper's other delegate
                // fields stay null.
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                // Registers the helper as a sink and returns a cookie identifying this one
                // connection. If Advise throws, the helper is never added to the list, although
                // Init may already have connected.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                // This cookie is what remove_DocumentStateChanged later passes to Unadvise to
                // break exactly this connection and no other.
                helper.m_dwCookie = cookie;
                // Only this delegate field is set. That lets each remove_ method tell its own
                // helpers apart from those of other events by checking its own field for null.
                helper.m_DocumentStateChangedDelegate = handler;
                // The helper is appended only after Advise has succeeded, so every entry in the
                // list stands for a live connection with a valid cookie.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                // Runs even when Init or Advise throws, so the instance lock is never left held.
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentStateChanged(_ICscXFolderEvents_DocumentStateChangedEventHandler handler) {
            // Takes the same instance lock as the add_ methods, so the list cannot change while it
            // is being scanned.
            System.Threading.Monitor.Enter(this);
            try {
                // The list is null when nothing was ever subscribed or after the last handler was
                // removed. Removing then does nothing and does not throw.
                if ((this.m_aEventSinkHelpers != null)) {
                    // The count is captured before any removal. That is sound only because the
                    // loop breaks right after RemoveAt, so the shortened list is never read past
                    // its end.
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        // Every entry was added as an _ICscXFolderEvents_SinkHelper by some add_
                        // method, so this cast always holds.
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Helpers made for other events have a null field here and are skipped.
                        // Equals matches delegates with the same target and method, not only the
                        // same instance. Example: subscribing obj.OnChange twice creates two
                        // helpers, and one remove call drops only the first.
                        if (((helper.m_DocumentStateChangedDelegate != null) 
                                    && helper.m_DocumentStateChangedDelegate.Equals(handler))) {
                            // The helper leaves the list before Unadvise is called. If Unadvise
                            // throws, the helper is already gone and the exception exits through
                            // the finally.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            // Breaks the COM connection made for this helper, found by its cookie,
                            // so the server stops calling this sink.
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // limit is the count before RemoveAt, so 1 means the list is now
                            // empty. Example: with one handler for this event and one for
                            // FolderAdded, this removal sees 2 and keeps the connection; a later
                            // remove_FolderAdded sees 1 and releases it.
                            if ((limit == 1)) {
                                // Decrements the runtime callable wrapper's reference count, so
                                // the COM connection point is not kept alive until garbage
                                // collection.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                // Clearing both fields returns the provider to its unconnected
                                // state, so the next add_ runs Init and gets a new connection
                                // point and list.
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Stops at the first match, so only one subscription is undone per
                            // call and the loop never indexes the list after it has shrunk.
                            break;
                        }
                    }
                }
            }
            finally {
                // Releases the lock on every path, including a throw from Unadvise or
                // ReleaseComObject.
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_FolderStateChanged(_ICscXFolderEvents_FolderStateChangedEventHandler handler) {
            // Same lock-then-lazy-connect sequence as add_DocumentStateChanged. A handler for this
            // event shares the single connection point but gets its own cookie.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                // The lock is held across this COM call, so another thread adding or removing any
                // handler on this provider waits until Advise returns.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only m_FolderStateChangedDelegate is set on this helper, so
                // remove_FolderStateChanged can find it and the other remove_ methods pass over
                // it.
                helper.m_FolderStateChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_FolderStateChanged(_ICscXFolderEvents_FolderStateChangedEventHandler handler) {
            // Scans for the first helper whose folder-state delegate equals the handler. A handler
            // that was never added leaves both the list and the connection untouched.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_FolderStateChangedDelegate != null) 
                                    && helper.m_FolderStateChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // The shared connection point is released whenever this removal
                            // empties the list, no matter which event's add_ first created the
                            // connection.
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_FolderFieldTextChanged(_ICscXFolderEvents_FolderFieldTextChangedEventHandler handler) {
            // Like every other accessor, this serializes on the provider object itself, so code
            // elsewhere that locks on the same instance competes for this monitor.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                // Adding the same handler n times yields n cookies and n list entries, and n calls
                // to remove_FolderFieldTextChanged are needed to undo them all.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The delegate is stored only after Advise returns, so a notification delivered in
                // that short gap finds this helper's field still null.
                helper.m_FolderFieldTextChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_FolderFieldTextChanged(_ICscXFolderEvents_FolderFieldTextChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // A null list here means there is no connection point either, so skipping the scan
                // also avoids calling Unadvise on a null reference.
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // A helper added with a null handler has a null field here, and so it is
                        // never matched by this or any other remove_ method.
                        if (((helper.m_FolderFieldTextChangedDelegate != null) 
                                    && helper.m_FolderFieldTextChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_FolderFieldStateChanged(_ICscXFolderEvents_FolderFieldStateChangedEventHandler handler) {
            // The first add_ of any kind pays for the FindConnectionPoint round trip. Later ones,
            // for this event or any other, reuse the stored connection point.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                // The cookie is kept per helper rather than per event, because each helper has its
                // own Advise connection to undo.
                helper.m_dwCookie = cookie;
                helper.m_FolderFieldStateChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_FolderFieldStateChanged(_ICscXFolderEvents_FolderFieldStateChangedEventHandler handler) {
            // Unsubscribes one folder-field-state handler. With no matching helper, the loop
            // finishes without effect and the connection point stays as it was.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_FolderFieldStateChangedDelegate != null) 
                                    && helper.m_FolderFieldStateChangedDelegate.Equals(handler))) {
                            // RemoveAt shifts later entries down by one, which is harmless here
                            // because the loop exits right after this match.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                // After this call the connection point object must not be used
                                // through this reference, which is why the field is nulled on the
                                // next line.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentAdded(_ICscXFolderEvents_DocumentAddedEventHandler handler) {
            // Subscribes a document-added handler. The first subscription on a fresh provider
            // triggers Init, which may throw before any helper is created.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                // If the host refuses the sink, the COMException leaves through the finally, and
                // the list stays as it was because the helper was never appended.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DocumentAddedDelegate = handler;
                // List order equals subscription order, so the remove_ scan always finds the
                // oldest matching subscription first.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentAdded(_ICscXFolderEvents_DocumentAddedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // Removal before any add_, or after the list has been emptied, falls through here
                // with no effect.
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Only helpers whose document-added field is set are compared. Example: a
                        // list of [FolderAdded helper, DocumentAdded helper] skips index 0 and
                        // matches at index 1.
                        if (((helper.m_DocumentAddedDelegate != null) 
                                    && helper.m_DocumentAddedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            // The cookie stored at subscription time identifies the connection to
                            // break, so each helper's connection is undone independently of the
                            // others.
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentRemoved(_ICscXFolderEvents_DocumentRemovedEventHandler handler) {
            // Subscribes a document-removed handler through the same shared connection point,
            // creating it through Init when none exists.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                // Each Advise returns a distinct cookie for this connection point, and the helper
                // keeps it for the later Unadvise.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // This helper answers only for the document-removed event. Handlers for other
                // events live in separate helpers with separate connections.
                helper.m_DocumentRemovedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentRemoved(_ICscXFolderEvents_DocumentRemovedEventHandler handler) {
            // Undoes one document-removed subscription, matching by delegate equality against each
            // helper's document-removed field.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_DocumentRemovedDelegate != null) 
                                    && helper.m_DocumentRemovedDelegate.Equals(handler))) {
                            // The list entry is removed first and the COM connection is broken
                            // second, both while the lock is held.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: with three helpers left, limit is 3 and only this helper's
                            // connection is broken; the connection point stays for the other two.
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentMoved(_ICscXFolderEvents_DocumentMovedEventHandler handler) {
            // Subscribes a document-moved handler. A subscription after a full unsubscribe
            // reconnects through Init, because the last removal nulled the connection point.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                // The cookie must be stored before the helper joins the list, since
                // remove_DocumentMoved reads it straight from the helper.
                helper.m_dwCookie = cookie;
                helper.m_DocumentMovedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentMoved(_ICscXFolderEvents_DocumentMovedEventHandler handler) {
            // Unsubscribes a document-moved handler. Only the first equal delegate is removed,
            // even if the same handler was added more than once.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_DocumentMovedDelegate != null) 
                                    && helper.m_DocumentMovedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            // Unadvise runs while the lock is held, so no add_ can start a new
                            // connection on this provider until it returns.
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                // Nulling the list as well as the connection point keeps the
                                // invariant that both are set or both are null, which Init and the
                                // null checks rely on.
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentPageStructureChanged(_ICscXFolderEvents_DocumentPageStructureChangedEventHandler handler) {
            // Subscribes a page-structure handler for documents. Init runs under the lock, so two
            // threads subscribing at once cannot both look up a connection point.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                // The helper passed here is what the server calls back. This provider keeps it
                // reachable through the list until the matching remove_ runs.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DocumentPageStructureChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentPageStructureChanged(_ICscXFolderEvents_DocumentPageStructureChangedEventHandler handler) {
            // Removes one page-structure subscription, comparing only each helper's page-structure
            // delegate field.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Equals on two delegates for the same static method returns true, so any
                        // copy of that delegate can remove the subscription.
                        if (((helper.m_DocumentPageStructureChangedDelegate != null) 
                                    && helper.m_DocumentPageStructureChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Exiting here leaves any later helpers holding an equal delegate
                            // still subscribed until further remove calls.
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_FolderAdded(_ICscXFolderEvents_FolderAddedEventHandler handler) {
            // Subscribes a folder-added handler. A helper is created even when the handler equals
            // one already subscribed, since no duplicate check is made.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the folder-added delegate is set. A single helper never carries two
                // handlers, so removing one never affects another.
                helper.m_FolderAddedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_FolderAdded(_ICscXFolderEvents_FolderAddedEventHandler handler) {
            // Unsubscribes a folder-added handler. When the list is empty after the removal, the
            // connection point is also released.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_FolderAddedDelegate != null) 
                                    && helper.m_FolderAddedDelegate.Equals(handler))) {
                            // After this line the list has limit minus 1 entries. Example: limit 4
                            // leaves 3, and the connection point is kept.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // The test uses the captured count rather than the live Count, which
                            // is 0 at this point exactly when limit was 1.
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_FolderRemoved(_ICscXFolderEvents_FolderRemovedEventHandler handler) {
            // Subscribes a folder-removed handler, connecting first if the provider has no
            // connection point.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_FolderRemovedDelegate = handler;
                // On success the list grows by one. The list length is therefore the number of
                // active connections this provider holds.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_FolderRemoved(_ICscXFolderEvents_FolderRemovedEventHandler handler) {
            // Removes one folder-removed subscription. The null test below protects both the list
            // scan and the Unadvise call.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Comparison is by delegate equality, so a new delegate for the same
                        // target and method matches the one passed to add_FolderRemoved.
                        if (((helper.m_FolderRemovedDelegate != null) 
                                    && helper.m_FolderRemovedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                // Released and nulled together, so a remove_ call made before the
                                // next add_ sees a null list and returns at once.
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_FolderMoved(_ICscXFolderEvents_FolderMovedEventHandler handler) {
            // Subscribes a folder-moved handler. Each call costs one Advise round trip to the
            // host.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                // Advise may call back into the sink's interface before returning, and this still
                // happens inside the instance lock.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_FolderMovedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_FolderMoved(_ICscXFolderEvents_FolderMovedEventHandler handler) {
            // Unsubscribes a folder-moved handler, leaving every other helper and its connection
            // untouched.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_FolderMovedDelegate != null) 
                                    && helper.m_FolderMovedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            // A cookie is only valid on the connection point that issued it, which
                            // is the one still held here because release happens only after this
                            // call.
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentFieldTextChanged(_ICscXFolderEvents_DocumentFieldTextChangedEventHandler handler) {
            // Subscribes a document-field-text handler using the same lazily created connection
            // point.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The handler reference is kept in the helper and in the list, so it stays
                // reachable until the matching remove call.
                helper.m_DocumentFieldTextChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentFieldTextChanged(_ICscXFolderEvents_DocumentFieldTextChangedEventHandler handler) {
            // Removes the first helper whose document-field-text delegate equals the handler.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_DocumentFieldTextChangedDelegate != null) 
                                    && helper.m_DocumentFieldTextChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            // Breaks only this helper's connection. Other helpers keep receiving
                            // their own notifications.
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_FolderDisplayTextChanged(_ICscXFolderEvents_FolderDisplayTextChangedEventHandler handler) {
            // Subscribes a folder-display-text handler. If Init throws, the lock is still released
            // by the finally below.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                // The cookie is copied into the helper right after Advise. A later failure in this
                // method would leave a connection with no list entry, but only the list add
                // follows.
                helper.m_dwCookie = cookie;
                helper.m_FolderDisplayTextChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_FolderDisplayTextChanged(_ICscXFolderEvents_FolderDisplayTextChangedEventHandler handler) {
            // Unsubscribes a folder-display-text handler. The scan length is the list size at
            // entry, which is at least 1 whenever the list is not null.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_FolderDisplayTextChangedDelegate != null) 
                                    && helper.m_FolderDisplayTextChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                // Called only when this removal empties the list, so the
                                // connection point is released once per connect cycle.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentDisplayTextChanged(_ICscXFolderEvents_DocumentDisplayTextChangedEventHandler handler) {
            // Subscribes a document-display-text handler, creating the shared connection point
            // first when none exists.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // A notification for this event reaches the handler only through this helper, so
                // dropping the helper from the list means a remove call cannot unadvise it.
                helper.m_DocumentDisplayTextChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentDisplayTextChanged(_ICscXFolderEvents_DocumentDisplayTextChangedEventHandler handler) {
            // Removes one document-display-text subscription by delegate equality.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_DocumentDisplayTextChangedDelegate != null) 
                                    && helper.m_DocumentDisplayTextChangedDelegate.Equals(handler))) {
                            // Only the matched index is removed. Earlier entries were compared and
                            // skipped because their field was null or held a different delegate.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentFieldStateChanged(_ICscXFolderEvents_DocumentFieldStateChangedEventHandler handler) {
            // Subscribes a document-field-state handler. Subscribing any handler after a full
            // unsubscribe repeats the connection point lookup.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Exactly one of the helper's delegate fields is non-null after this line, which
                // is the field the matching remove_ method checks.
                helper.m_DocumentFieldStateChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentFieldStateChanged(_ICscXFolderEvents_DocumentFieldStateChangedEventHandler handler) {
            // Unsubscribes a document-field-state handler, taking the same lock as every other
            // accessor on this instance.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_DocumentFieldStateChangedDelegate != null) 
                                    && helper.m_DocumentFieldStateChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: subscribe A for this event, then B for another, then remove
                            // A: limit is 2, so the connection is kept for B.
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentNextValidationInstanceChanged(_ICscXFolderEvents_DocumentNextValidationInstanceChangedEventHandler handler) {
            // Subscribes a next-validation-instance handler for documents through its own Advise
            // connection.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                // On a fresh or reset provider, Init has just run in this same locked block, so
                // m_ConnectionPoint is never null here.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DocumentNextValidationInstanceChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentNextValidationInstanceChanged(_ICscXFolderEvents_DocumentNextValidationInstanceChangedEventHandler handler) {
            // Removes one document next-validation-instance subscription, or does nothing when no
            // helper matches.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_DocumentNextValidationInstanceChangedDelegate != null) 
                                    && helper.m_DocumentNextValidationInstanceChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            // By this point the helper is already off the list, so a throw here
                            // still counts the subscription as removed on the .NET side.
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_FolderNextValidationInstanceChanged(_ICscXFolderEvents_FolderNextValidationInstanceChangedEventHandler handler) {
            // Subscribes a next-validation-instance handler for folders, sharing the connection
            // point with every other event kind.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // This field is distinct from the document version's, so the two events' handlers
                // are never confused during removal.
                helper.m_FolderNextValidationInstanceChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_FolderNextValidationInstanceChanged(_ICscXFolderEvents_FolderNextValidationInstanceChangedEventHandler handler) {
            // Unsubscribes a folder next-validation-instance handler by scanning the list from
            // index 0.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_FolderNextValidationInstanceChangedDelegate != null) 
                                    && helper.m_FolderNextValidationInstanceChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                // After this line the provider holds no COM connection point until
                                // the next add_ call.
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_FolderFieldVerifiedChanged(_ICscXFolderEvents_FolderFieldVerifiedChangedEventHandler handler) {
            // Subscribes a folder-field-verified handler. The lock makes the null test and Init
            // together atomic for this instance.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_FolderFieldVerifiedChangedDelegate = handler;
                // ArrayList is not synchronized, and the instance lock is what keeps concurrent
                // adds and removes from corrupting it.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_FolderFieldVerifiedChanged(_ICscXFolderEvents_FolderFieldVerifiedChangedEventHandler handler) {
            // Removes one folder-field-verified subscription. The connection point is released
            // only if it was the sole remaining helper.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // A helper is matched only if its folder-field-verified field is set and
                        // equal to the handler. Both conditions are checked in that order to avoid
                        // calling Equals on null.
                        if (((helper.m_FolderFieldVerifiedChangedDelegate != null) 
                                    && helper.m_FolderFieldVerifiedChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentFieldVerifiedChanged(_ICscXFolderEvents_DocumentFieldVerifiedChangedEventHandler handler) {
            // Subscribes a document-field-verified handler, opening a new connection on the shared
            // connection point.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                // A fresh helper per call means no cookie is ever reused across subscriptions.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DocumentFieldVerifiedChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentFieldVerifiedChanged(_ICscXFolderEvents_DocumentFieldVerifiedChangedEventHandler handler) {
            // Unsubscribes a document-field-verified handler. The list may hold helpers for many
            // events, and every one is examined until the match.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_DocumentFieldVerifiedChangedDelegate != null) 
                                    && helper.m_DocumentFieldVerifiedChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                // Resets the list to null instead of leaving it empty, so the next
                                // add_ goes through Init rather than adding to a stale list.
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentVerifiedChanged(_ICscXFolderEvents_DocumentVerifiedChangedEventHandler handler) {
            // Subscribes a document-verified handler. An exception from Init or Advise leaves the
            // provider's state as it was before the call, apart from a completed Init.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DocumentVerifiedChangedDelegate = handler;
                // The helper becomes visible to the remove_ methods only here, after its cookie
                // and delegate are both set.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentVerifiedChanged(_ICscXFolderEvents_DocumentVerifiedChangedEventHandler handler) {
            // Removes one document-verified subscription. Calling this with a handler that was
            // never added is harmless.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_DocumentVerifiedChangedDelegate != null) 
                                    && helper.m_DocumentVerifiedChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // When the count before removal was 1, the list is now empty and the
                            // connection point has no more helpers, so it is released below.
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_FolderVerifiedChanged(_ICscXFolderEvents_FolderVerifiedChangedEventHandler handler) {
            // Subscribes a folder-verified handler through the same connect-on-demand sequence.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The folder-verified field alone identifies which removal method can undo this
                // subscription.
                helper.m_FolderVerifiedChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_FolderVerifiedChanged(_ICscXFolderEvents_FolderVerifiedChangedEventHandler handler) {
            // Unsubscribes a folder-verified handler, breaking its connection by cookie.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_FolderVerifiedChangedDelegate != null) 
                                    && helper.m_FolderVerifiedChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Returning after one match keeps the cost of each removal at one
                            // Unadvise call.
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_XDocumentCreated(_ICscXFolderEvents_XDocumentCreatedEventHandler handler) {
            // Subscribes a creation handler for the XDocument event. Like every other event, it
            // requires a new sink and a new connection.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only m_XDocumentCreatedDelegate is set, so remove_XDocumentCreated is the only
                // method that can undo this subscription.
                helper.m_XDocumentCreatedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_XDocumentCreated(_ICscXFolderEvents_XDocumentCreatedEventHandler handler) {
            // Removes one XDocument-creation subscription by delegate equality.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_XDocumentCreatedDelegate != null) 
                                    && helper.m_XDocumentCreatedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            // Unadvise is issued for the matched helper only. Helpers added later
                            // for the same handler stay connected.
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentClassChanged(_ICscXFolderEvents_DocumentClassChangedEventHandler handler) {
            // Subscribes a document-class handler, creating the connection point and the list on
            // the first subscription of any kind.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The stored delegate is the one compared by Equals in
                // remove_DocumentClassChanged, so the same target and method must be passed there.
                helper.m_DocumentClassChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentClassChanged(_ICscXFolderEvents_DocumentClassChangedEventHandler handler) {
            // Unsubscribes a document-class handler, taking the instance lock for the whole scan.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_DocumentClassChangedDelegate != null) 
                                    && helper.m_DocumentClassChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                // Releasing here and nulling below means a new subscription
                                // afterwards repeats Init and gets a different connection point
                                // wrapper.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_FolderFieldChanged(_ICscXFolderEvents_FolderFieldChangedEventHandler handler) {
            // Subscribes a folder-field handler. The lazy-connect test is repeated in every add_,
            // so any event can be the one that connects.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                // A failed Advise leaves the list unchanged, so later removals never see a helper
                // without a valid cookie.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_FolderFieldChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_FolderFieldChanged(_ICscXFolderEvents_FolderFieldChangedEventHandler handler) {
            // Removes the first helper whose folder-field delegate equals the handler, then stops.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_FolderFieldChangedDelegate != null) 
                                    && helper.m_FolderFieldChangedDelegate.Equals(handler))) {
                            // The entry is removed by index, which is safe because the index came
                            // from this same scan under the lock.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void add_DocumentFieldChanged(_ICscXFolderEvents_DocumentFieldChangedEventHandler handler) {
            // Subscribes a document-field handler, the same way as every other add_ method in this
            // class.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ICscXFolderEvents_SinkHelper helper = new _ICscXFolderEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Setting the field after Advise means the helper is registered with the server
                // before it holds its handler.
                helper.m_DocumentFieldChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Event to which the client hooks to receive event notifications from the server.
        ///</summary>
        public void remove_DocumentFieldChanged(_ICscXFolderEvents_DocumentFieldChangedEventHandler handler) {
            // Unsubscribes a document-field handler and releases the connection point when no
            // helpers remain.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int limit = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < limit); index = (index + 1)) {
                        _ICscXFolderEvents_SinkHelper helper = ((_ICscXFolderEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_DocumentFieldChangedDelegate != null) 
                                    && helper.m_DocumentFieldChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: if this is the only helper, limit is 1; after RemoveAt and
                            // Unadvise the wrapper is released and both fields return to null.
                            if ((limit == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        ///Constructor for the CscXFolderEvents_EventProvider type.
        ///</summary>
        public _ICscXFolderEvents_EventProvider(object host) {
            // Casting throws an InvalidCastException when host does not implement
            // IConnectionPointContainer. No COM connection is made here, only on the first add_
            // call through Init.
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(host));
        }

        /// <summary>
        /// Does not unadvise helpers or release the connection point itself; it delegates cleanup
        /// entirely to the reflective Finalize call.
        /// </summary>
        public void Dispose() {
            // Finds a non-public instance method named Finalize on the runtime type by reflection
            // and invokes it with no arguments, so that cleanup runs synchronously on the calling
            // thread.
            this.GetType().GetMethod("Finalize", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(this, null);
            // Tells the garbage collector not to run this object's finalizer later, since that
            // cleanup has just been invoked directly.
            System.GC.SuppressFinalize(this);
        }
    }
}
