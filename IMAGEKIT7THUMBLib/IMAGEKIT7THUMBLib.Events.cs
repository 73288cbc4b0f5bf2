// Stand-in for the parts of the ImageKit7 thumbnail COM interop (IMAGEKIT7THUMBLib) that
// Interop.IMAGEKIT7THUMBLib.cs refers to but does not hold: the event interface its provider
// implements, the sink helper it advises, and the fourteen event delegates. There is no COM here,
// so nothing runs through them; the program uses the AxIMAGEKIT7THUMBLib stand-in instead.
namespace IMAGEKIT7THUMBLib
{
    /// <summary>The event source interface that _IImageKitThumbEvents_EventProvider serves.</summary>
    public interface _IImageKitThumbEvents_Event
    {
    }

    /// <summary>One advised subscription: its connection cookie and the delegate of its event.</summary>
    internal sealed class _IImageKitThumbEvents_SinkHelper
    {
        public int m_dwCookie;
        public _IImageKitThumbEvents_ClickEventHandler m_ClickDelegate;
        public _IImageKitThumbEvents_DblClickEventHandler m_DblClickDelegate;
        public _IImageKitThumbEvents_KeyDownEventHandler m_KeyDownDelegate;
        public _IImageKitThumbEvents_KeyPressEventHandler m_KeyPressDelegate;
        public _IImageKitThumbEvents_KeyUpEventHandler m_KeyUpDelegate;
        public _IImageKitThumbEvents_MouseDownEventHandler m_MouseDownDelegate;
        public _IImageKitThumbEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        public _IImageKitThumbEvents_MouseUpEventHandler m_MouseUpDelegate;
        public _IImageKitThumbEvents_StartLoadFileEventHandler m_StartLoadFileDelegate;
        public _IImageKitThumbEvents_EndLoadFileEventHandler m_EndLoadFileDelegate;
        public _IImageKitThumbEvents_SelectFileEventHandler m_SelectFileDelegate;
        public _IImageKitThumbEvents_MouseMoveOnThumbEventHandler m_MouseMoveOnThumbDelegate;
        public _IImageKitThumbEvents_ShowThumbImageEventHandler m_ShowThumbImageDelegate;
        public _IImageKitThumbEvents_DropFileInThumbEventHandler m_DropFileInThumbDelegate;
    }

    // The parameters are those the program reads from the matching AxIMAGEKIT7THUMBLib events.
    public delegate void _IImageKitThumbEvents_ClickEventHandler();
    public delegate void _IImageKitThumbEvents_DblClickEventHandler();
    public delegate void _IImageKitThumbEvents_KeyDownEventHandler(short keyCode);
    public delegate void _IImageKitThumbEvents_KeyPressEventHandler();
    public delegate void _IImageKitThumbEvents_KeyUpEventHandler();
    public delegate void _IImageKitThumbEvents_MouseDownEventHandler();
    public delegate void _IImageKitThumbEvents_MouseMoveEventHandler();
    public delegate void _IImageKitThumbEvents_MouseUpEventHandler();
    public delegate void _IImageKitThumbEvents_StartLoadFileEventHandler();
    public delegate void _IImageKitThumbEvents_EndLoadFileEventHandler(int imageNumber, int maxImage);
    public delegate void _IImageKitThumbEvents_SelectFileEventHandler(int imageNumber, string pathName, string fileName);
    public delegate void _IImageKitThumbEvents_MouseMoveOnThumbEventHandler();
    public delegate void _IImageKitThumbEvents_ShowThumbImageEventHandler();
    public delegate void _IImageKitThumbEvents_DropFileInThumbEventHandler(ref string fileName);

    internal sealed partial class _IImageKitThumbEvents_EventProvider
    {
        /// <summary>
        /// Dispose calls this.Finalize(), which C# does not allow on Object.Finalize (CS0245); this
        /// private method is what that call binds to. There is no connection to release here.
        /// </summary>
        private void Finalize()
        {
        }
    }
}
