namespace IMAGEKIT7THUMBLib
{
    
    
    /// <summary>
    /// _IImageKitThumbEvents_EventProvider.
    /// </summary>
    internal sealed partial class _IImageKitThumbEvents_EventProvider : global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_Event, global::System.IDisposable
    {
        
        /// <summary>
        /// The Connection point container for this interface.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// The connection point for this event interface.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// List of event sink helpers currently hooked up to this connection point.
        /// </summary>
        private global::System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Initializes the connection point for this event interface.
        /// </summary>
        private void Init()
        {
            // Init is reached only from an add_ method, under the instance lock and while
            // m_ConnectionPoint is null. So a fresh helper list is created each time the
            // connection point is acquired or re-acquired.
            System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
            // These sixteen bytes form the interface ID of the event interface this provider
            // sinks. FindConnectionPoint matches it exactly, so changing any byte makes the lookup
            // fail.
            global::System.Guid eventsGuid = new global::System.Guid(new byte[] {
                        100,
                        49,
                        155,
                        208,
                        23,
                        248,
                        73,
                        67,
                        143,
                        61,
                        249,
                        153,
                        251,
                        41,
                        70,
                        71});
            // If the container has no connection point for this ID, the call throws.
            // m_ConnectionPoint and the list then stay null, the calling add_ method fails before
            // advising, and the next add_ call runs Init again.
            m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);
            // A non-null m_ConnectionPoint is the only signal that tells every add_ method Init
            // need not run again. It is set only after a successful lookup.
            this.m_ConnectionPoint = ((System.Runtime.InteropServices.ComTypes.IConnectionPoint)(connectionPoint));
            // One list holds the helpers for all fourteen events. Its count is therefore the total
            // number of live subscriptions across every event, and the remove_ methods use it to
            // decide when the shared connection point can go.
            this.m_aEventSinkHelpers = new global::System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_Click(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_ClickEventHandler handler)
        {
            // Locking on the instance serializes every add_ and remove_ method against each other,
            // because they all share m_ConnectionPoint and the helper list.
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    // This also runs again after the last handler of any event was removed,
                    // because removal nulls the connection point. Re-subscribing then re-queries
                    // the container.
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                // Each handler gets its own helper and its own Advise call. Adding the same
                // delegate twice therefore makes two independent connections, and each one
                // delivers the event.
                int cookie = 0;
                // If Advise throws, the helper is never added to the list, so there is nothing to
                // unadvise later. The connection point obtained by Init is kept.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                // The cookie is the only key Unadvise accepts later, so it has to travel with the
                // helper that goes into the list.
                helper.m_dwCookie = cookie;
                // Only the Click slot is set here. The remove_ methods tell helpers apart by which
                // delegate slot is non-null and equal to the handler.
                helper.m_ClickDelegate = handler;
                // The helper is listed last, after its cookie and delegate are set, so a listed
                // helper carries the cookie from its own Advise call.
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_Click(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_ClickEventHandler handler)
        {
            // This is the same lock as the add_ methods, so the list cannot change between reading
            // its count and the RemoveAt below.
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    // The list is null before the first add_ call and after the last handler
                    // across all events was removed. Removing at those times does nothing.
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                // Only the first matching helper is removed. A delegate that was added twice needs
                // two remove calls before it stops receiving events.
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // Delegate.Equals compares target and method, so a separately created delegate
                    // for the same method and object still matches. A null handler never matches
                    // because of the null check.
                    if (((sinkHelper.m_ClickDelegate != null) 
                                && sinkHelper.m_ClickDelegate.Equals(handler)))
                    {
                        // The helper leaves the list before Unadvise runs. If Unadvise throws, the
                        // helper is already gone and its cookie is not tried again.
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        // Only this helper's connection ends. Helpers for other handlers and other
                        // events keep their own cookies and stay advised.
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            // numSinkHelpers was read before RemoveAt, so a value of 1 or less
                            // means the list is now empty. While any other event still has a
                            // handler, the count is above 1 and the shared connection point is
                            // kept.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            // Nulling the field makes the next add_ call run Init again instead of
                            // reusing the released object.
                            this.m_ConnectionPoint = null;
                            // With the list null, later remove_ calls return early until an add_
                            // call creates a new list.
                            this.m_aEventSinkHelpers = null;
                        }
                        // Breaking right after RemoveAt matters because the loop bound was read
                        // before removal. Continuing would skip the element shifted into this
                        // index and could index past the end.
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_DblClick(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_DblClickEventHandler handler)
        {
            // Locking and lazy Init follow add_Click. This helper carries only the DblClick
            // delegate.
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // remove_DblClick matches only on this slot, so a Click subscription of the same
                // method is not affected by it.
                helper.m_DblClickDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_DblClick(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_DblClickEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // Only helpers whose DblClick slot is set can match here. Helpers for the
                    // other thirteen events are skipped even if they hold an equal delegate.
                    if (((sinkHelper.m_DblClickDelegate != null) 
                                && sinkHelper.m_DblClickDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            // The connection point is released only once no handler of any event
                            // remains, because the count spans all events.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_KeyDown(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyDownEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // remove_KeyDown matches on this slot alone, and KeyPress and KeyUp keep separate
                // slots. A delegate subscribed to one key event is not removed through another.
                helper.m_KeyDownDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_KeyDown(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyDownEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // As in remove_Click, this removes only the first match and unadvises with
                    // that helper's own cookie.
                    if (((sinkHelper.m_KeyDownDelegate != null) 
                                && sinkHelper.m_KeyDownDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_KeyPress(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyPressEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the KeyPress slot is set, so only remove_KeyPress can find and unadvise
                // this helper.
                helper.m_KeyPressDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_KeyPress(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyPressEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // A null handler never matches. Removing a KeyPress delegate that was never
                    // added leaves the list and the connection point unchanged.
                    if (((sinkHelper.m_KeyPressDelegate != null) 
                                && sinkHelper.m_KeyPressDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_KeyUp(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyUpEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the KeyUp slot is set. The helper stays advised until remove_KeyUp is
                // called with an equal delegate.
                helper.m_KeyUpDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_KeyUp(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyUpEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // An equal delegate matches even if it is a different instance, because
                    // Delegate.Equals compares target and method.
                    if (((sinkHelper.m_KeyUpDelegate != null) 
                                && sinkHelper.m_KeyUpDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_MouseDown(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseDownEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the MouseDown slot is set. MouseUp and MouseMove subscriptions live in
                // separate helpers with their own cookies.
                helper.m_MouseDownDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_MouseDown(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseDownEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // The first matching helper is removed, and the connection point is released
                    // only if it was the last helper of any event.
                    if (((sinkHelper.m_MouseDownDelegate != null) 
                                && sinkHelper.m_MouseDownDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_MouseMove(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseMoveEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The MouseMove slot is separate from MouseMoveOnThumb. Subscribing the same
                // delegate to both creates two helpers, and each must be removed through its own
                // remove_ method.
                helper.m_MouseMoveDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_MouseMove(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseMoveEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // Only the MouseMove slot is checked, so a helper subscribed to
                    // MouseMoveOnThumb is never removed here.
                    if (((sinkHelper.m_MouseMoveDelegate != null) 
                                && sinkHelper.m_MouseMoveDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_MouseUp(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseUpEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the MouseUp slot is set. This helper gets its own cookie from its own
                // Advise call.
                helper.m_MouseUpDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_MouseUp(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseUpEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // After a match, the method breaks out of the loop, so one call removes at
                    // most one MouseUp subscription.
                    if (((sinkHelper.m_MouseUpDelegate != null) 
                                && sinkHelper.m_MouseUpDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_StartLoadFile(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_StartLoadFileEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // StartLoadFile and EndLoadFile use separate slots and separate helpers, so each
                // needs its own remove_ call.
                helper.m_StartLoadFileDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_StartLoadFile(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_StartLoadFileEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // Only the StartLoadFile slot is checked. A matching EndLoadFile subscription
                    // is left in place.
                    if (((sinkHelper.m_StartLoadFileDelegate != null) 
                                && sinkHelper.m_StartLoadFileDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_EndLoadFile(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_EndLoadFileEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the EndLoadFile slot is set, so only remove_EndLoadFile can unadvise this
                // helper.
                helper.m_EndLoadFileDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_EndLoadFile(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_EndLoadFileEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // Only the EndLoadFile slot is checked. The shared connection point survives
                    // while any other event still has a helper.
                    if (((sinkHelper.m_EndLoadFileDelegate != null) 
                                && sinkHelper.m_EndLoadFileDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_SelectFile(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SelectFileEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the SelectFile slot is set, and this helper is advised on its own with its
                // own cookie.
                helper.m_SelectFileDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_SelectFile(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SelectFileEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // The first SelectFile helper holding an equal delegate is unadvised.
                    // Duplicates stay until they are removed one by one.
                    if (((sinkHelper.m_SelectFileDelegate != null) 
                                && sinkHelper.m_SelectFileDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_MouseMoveOnThumb(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseMoveOnThumbEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the MouseMoveOnThumb slot is set. This subscription is independent of any
                // MouseMove subscription of the same delegate.
                helper.m_MouseMoveOnThumbDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_MouseMoveOnThumb(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseMoveOnThumbEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // Only the MouseMoveOnThumb slot is checked, so MouseMove helpers are skipped
                    // here.
                    if (((sinkHelper.m_MouseMoveOnThumbDelegate != null) 
                                && sinkHelper.m_MouseMoveOnThumbDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_ShowThumbImage(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_ShowThumbImageEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the ShowThumbImage slot is set, so only remove_ShowThumbImage can unadvise
                // this helper.
                helper.m_ShowThumbImageDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_ShowThumbImage(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_ShowThumbImageEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // At most one ShowThumbImage helper is removed per call, and its cookie is
                    // passed to Unadvise.
                    if (((sinkHelper.m_ShowThumbImageDelegate != null) 
                                && sinkHelper.m_ShowThumbImageDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Hooks up a delegate to this connection point.
        /// </summary>
        public void add_DropFileInThumb(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_DropFileInThumbEventHandler handler)
        {
            lock (this)
            {
                // Hook up the connection point if it hasn't been done already.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create a new instance of our event sink helper, and advise the server
                // to send events to that object
                global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper helper = new global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the DropFileInThumb slot is set. Each call advises a new helper, even for a
                // delegate that is already subscribed.
                helper.m_DropFileInThumbDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the connection between a delegate and this connection point.
        /// </summary>
        public void remove_DropFileInThumb(global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_DropFileInThumbEventHandler handler)
        {
            lock (this)
            {
                // If connection point wasn't hooked up, then just return
                if ((this.m_aEventSinkHelpers == null))
                {
                    return;
                }
                // Walk the list of sink helpers maintained for this connection point
                // searching for a matching delegate to unadvise.
                int numSinkHelpers = this.m_aEventSinkHelpers.Count;
                int index = 0;
                for (
                ; (index < numSinkHelpers); 
                index = (index + 1))
                {
                    global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper sinkHelper = ((global::IMAGEKIT7THUMBLib._IImageKitThumbEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                    // Only the DropFileInThumb slot is checked. A null or never-added handler
                    // leaves everything unchanged.
                    if (((sinkHelper.m_DropFileInThumbDelegate != null) 
                                && sinkHelper.m_DropFileInThumbDelegate.Equals(handler)))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // If this was the last sink help interface, then
                        // the connection point can be released.
                        if ((numSinkHelpers <= 1))
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        /// <summary>
        /// Constructor.
        /// </summary>
        public _IImageKitThumbEvents_EventProvider(object pConnectionPointContainer)
        {
            // The cast throws InvalidCastException here if the object does not implement
            // IConnectionPointContainer. No connection point is looked up until the first add_
            // call.
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(pConnectionPointContainer));
        }
        
        /// <summary>
        /// Dispose.
        /// </summary>
        public void Dispose()
        {
            this.Finalize();
            // Suppressing finalization after the explicit call keeps the collector from running
            // the finalizer a second time for this instance.
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// AppearanceConstants.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("09644C52-E3B1-4736-95C1-6DA3BE1D2C7E")]
    public enum AppearanceConstants
    {
        
        /// <summary>
        /// ikFlat = 0.
        /// </summary>
        ikFlat = 0,
        
        /// <summary>
        /// ikLowered = 1.
        /// </summary>
        ikLowered = 1,
        
        /// <summary>
        /// ikRaised = 2.
        /// </summary>
        ikRaised = 2,
    }
    
    /// <summary>
    /// CursorTypeConstants.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("7DBE35BA-F1E2-4958-A66E-EE0596B3BB78")]
    public enum CursorTypeConstants
    {
        
        /// <summary>
        /// ikCursorARROW = 0.
        /// </summary>
        ikCursorARROW = 0,
        
        /// <summary>
        /// ikCursorAPPSTARTING = 1.
        /// </summary>
        ikCursorAPPSTARTING = 1,
        
        /// <summary>
        /// ikCursorCROSS = 2.
        /// </summary>
        ikCursorCROSS = 2,
        
        /// <summary>
        /// ikCursorHELP = 3.
        /// </summary>
        ikCursorHELP = 3,
        
        /// <summary>
        /// ikCursorIBEAM = 4.
        /// </summary>
        ikCursorIBEAM = 4,
        
        /// <summary>
        /// ikCursorICON = 5.
        /// </summary>
        ikCursorICON = 5,
        
        /// <summary>
        /// ikCursorNO = 6.
        /// </summary>
        ikCursorNO = 6,
        
        /// <summary>
        /// ikCursorSIZE = 7.
        /// </summary>
        ikCursorSIZE = 7,
        
        /// <summary>
        /// ikCursorSIZEALL = 8.
        /// </summary>
        ikCursorSIZEALL = 8,
        
        /// <summary>
        /// ikCursorSIZENESW = 9.
        /// </summary>
        ikCursorSIZENESW = 9,
        
        /// <summary>
        /// ikCursorSIZENS = 10.
        /// </summary>
        ikCursorSIZENS = 10,
        
        /// <summary>
        /// ikCursorSIZENWSE = 11.
        /// </summary>
        ikCursorSIZENWSE = 11,
        
        /// <summary>
        /// ikCursorSIZEWE = 12.
        /// </summary>
        ikCursorSIZEWE = 12,
        
        /// <summary>
        /// ikCursorUPARROW = 13.
        /// </summary>
        ikCursorUPARROW = 13,
        
        /// <summary>
        /// ikCursorWAIT = 14.
        /// </summary>
        ikCursorWAIT = 14,
        
        /// <summary>
        /// ikCursorCustom = 15.
        /// </summary>
        ikCursorCustom = 15,
        
        /// <summary>
        /// ikCursorNoShow = 16.
        /// </summary>
        ikCursorNoShow = 16,
        
        /// <summary>
        /// ikCursorDefault = 17.
        /// </summary>
        ikCursorDefault = 17,
    }
}
