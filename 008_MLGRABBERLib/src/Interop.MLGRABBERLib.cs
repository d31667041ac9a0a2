/*
 * Declares the managed view of a COM video/audio grabber and the plumbing that turns its outgoing
 * OnSampleData calls into a .NET event. The provider gets the connection point lazily through Init
 * on the first handler add, then gives each handler its own sink helper, advised separately and
 * tracked by its cookie. Removing the last handler, or calling Dispose, unadvises the remaining
 * sinks, releases the connection point and clears the list, so a later add starts over through
 * Init. Add, remove and Dispose all lock the provider instance, because they share the connection
 * point and the sink list.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace MLGRABBERLib
{
    /// <summary>
    /// A vtable interface derived from IUnknown: COM calls these methods by slot, so their order
    /// and signatures must match the native interface exactly.
    /// </summary>
    [ComImport]
    [Guid("02E7B205-5E8B-492D-BF23-E9877F8CF6F2")]
    [InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    public interface IMLGrabber
    {
        void SetCallback([In] [MarshalAs(UnmanagedType.IUnknown)] object _pCallback);

        void ResetCallback();

        void GetVideoProps([Out] out tagPicProps _pPicProps);

        void CaptureVideoFrame([Out] out int _phBitmap, [In] int _nFields);

        void GetAudioProps([Out] out int _pnChannels, [Out] out int _pnSampleRate, [Out] out int _pnBits);

        void GetLastFrameTime([Out] out long _prtTime, [Out] out int _pnMediaTime);
    }

    /// <summary>
    /// Outgoing interface reached through IDispatch, so calls arrive by DispId rather than by
    /// vtable slot.
    /// </summary>
    [ComImport]
    [Guid("02E7B215-5E8B-492D-BF23-E9877F8CF6F2")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IMLGrabberEvents
    {
        [DispId(1)]
        void OnSampleData([In] double dblTime, [In] int lMediaTime, [In] int nFlags, [In] int cbSampleData, [In] int pbSampleData);
    }

    [ComVisible(false)]
    public delegate void IMLGrabberEvents_OnSampleDataEventHandler([In] double dblTime, [In] int lMediaTime, [In] int nFlags, [In] int cbSampleData, [In] int pbSampleData);

    /// <summary>
    /// Sequential layout with 4-byte packing keeps field order and alignment matching the native
    /// struct that GetVideoProps fills.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 4)]
    public struct tagPicProps
    {
        public uint fccType;
        public uint nWidth;
        public int nHeight;
        public uint nRowWidth;
    }

    [ClassInterface(ClassInterfaceType.None)]
    [Guid("498275FC-4B15-4D07-9BF5-B9B464CEA339")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("MLGRABBERLib.IMLGrabberEvents\0\0")]
    public partial class CoMLGrabberClass : IMLGrabber, CoMLGrabber, IMLGrabberEvents_Event
    {
        public virtual event IMLGrabberEvents_OnSampleDataEventHandler OnSampleData;
    }

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IMLGrabberEvents_SinkHelper : IMLGrabberEvents
    {
        /// <summary>
        /// Stays null between Advise and its assignment in the add accessor, so OnSampleData checks
        /// it before invoking.
        /// </summary>
        public IMLGrabberEvents_OnSampleDataEventHandler m_OnSampleDataDelegate;
        /// <summary>
        /// The cookie returned by Advise, and the only key Unadvise accepts to cut this sink's
        /// connection.
        /// </summary>
        public int m_dwCookie;

        public void OnSampleData(double dblTime, int lMediaTime, int nFlags, int cbSampleData, int pbSampleData)
        {
            if (this.m_OnSampleDataDelegate != null)
            {
                this.m_OnSampleDataDelegate(dblTime, lMediaTime, nFlags, cbSampleData, pbSampleData);
            }
        }

        internal IMLGrabberEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnSampleDataDelegate = null;
        }
    }

    internal sealed partial class IMLGrabberEvents_EventProvider : IMLGrabberEvents_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint connectionPoint = null;
            Guid eventsGuid = new Guid("02E7B215-5E8B-492D-BF23-E9877F8CF6F2");
            // This GUID equals IMLGrabberEvents's, so the container returns the connection point
            // for that event interface.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);
            this.m_ConnectionPoint = connectionPoint;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public event IMLGrabberEvents_OnSampleDataEventHandler OnSampleData
        {
            add
            {
                // Locks on the provider itself, which serializes add, remove and Dispose on the
                // same instance.
                Monitor.Enter(this);
                try
                {
                    // Null both before the first add and after the last handler is removed, so
                    // Init also re-creates the sink list in the second case.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IMLGrabberEvents_SinkHelper imlGrabberEventsSinkHelper = new IMLGrabberEvents_SinkHelper();
                    int nCookie = 0;
                    // Advise runs before the delegate is stored, so an event arriving in between
                    // reaches a sink whose delegate is still null.
                    this.m_ConnectionPoint.Advise(imlGrabberEventsSinkHelper, out nCookie);
                    imlGrabberEventsSinkHelper.m_dwCookie = nCookie;
                    imlGrabberEventsSinkHelper.m_OnSampleDataDelegate = value;
                    this.m_aEventSinkHelpers.Add(imlGrabberEventsSinkHelper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    // The list is null before the first add and after the last removal or Dispose,
                    // so removing then does nothing.
                    if (this.m_aEventSinkHelpers == null)
                    {
                        return;
                    }
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 >= count)
                    {
                        return;
                    }
                    do
                    {
                        IMLGrabberEvents_SinkHelper aEventSinkHelper = (IMLGrabberEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                        // Delegate Equals compares target and method, and only the first match is
                        // removed, so a handler added twice needs two removals.
                        if (aEventSinkHelper.m_OnSampleDataDelegate != null && aEventSinkHelper.m_OnSampleDataDelegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(aEventSinkHelper.m_dwCookie);
                            // count was read before RemoveAt, so a value above 1 means other sinks
                            // are still advised and the connection point must stay.
                            if (count > 1)
                            {
                                break;
                            }
                            // The last sink is gone, so the connection point is released and both
                            // fields are cleared; the next add goes through Init again.
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                        ++index;
                    }
                    while (index < count);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        public IMLGrabberEvents_EventProvider(object connectionPointContainer)
        {
            // Throws InvalidCastException if the object doesn't implement
            // IConnectionPointContainer; the connection point itself is found only on the first
            // add.
            this.m_ConnectionPointContainer = (IConnectionPointContainer)connectionPointContainer;
        }

        public void Dispose()
        {
            Monitor.Enter(this);
            try
            {
                // Returns without work if no handler is attached, either never or no longer.
                if (this.m_ConnectionPoint != null)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        foreach (IMLGrabberEvents_SinkHelper sinkHelper in this.m_aEventSinkHelpers)
                        {
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        }
                    }
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            GC.SuppressFinalize(this);
        }
    }
}
