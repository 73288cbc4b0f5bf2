' Stand-in for the event argument classes and handler delegates of the ImageKit7 image ActiveX
' control (AxIMAGEKIT7Lib._IImageKitEvents_*). The program reads no field of them; they exist so
' that AxImageKitArray can forward every event.

Namespace AxIMAGEKIT7Lib

    ''' <summary>
    ''' These argument classes are empty and have only the default constructor, while the
    ''' AxImp-generated classes they imitate hold each event parameter as a public field set by a
    ''' constructor that takes those parameters, so code that reads such a field will not compile
    ''' against this stub.
    ''' </summary>
    Public Class _IImageKitEvents_KeyDownEvent
    End Class
    Public Class _IImageKitEvents_KeyPressEvent
    End Class
    Public Class _IImageKitEvents_KeyUpEvent
    End Class
    Public Class _IImageKitEvents_MouseDownEvent
    End Class
    Public Class _IImageKitEvents_MouseMoveEvent
    End Class
    Public Class _IImageKitEvents_MouseUpEvent
    End Class
    Public Class _IImageKitEvents_StartDispImageEvent
    End Class
    Public Class _IImageKitEvents_EndDispImageEvent
    End Class
    Public Class _IImageKitEvents_GetDragDropFileNameEvent
    End Class
    Public Class _IImageKitEvents_ScrollDispImageEvent
    End Class
    Public Class _IImageKitEvents_MouseWheelUpImageEvent
    End Class
    Public Class _IImageKitEvents_MouseWheelDownImageEvent
    End Class
    Public Class _IImageKitEvents_MouseDownSelectLayerImageEvent
    End Class
    Public Class _IImageKitEvents_MouseUpSelectLayerImageEvent
    End Class
    Public Class _IImageKitEvents_MouseDownImageEvent
    End Class
    Public Class _IImageKitEvents_MouseUpImageEvent
    End Class
    Public Class _IImageKitEvents_MouseMoveImageEvent
    End Class
    Public Class _IImageKitEvents_ProgressEvent
    End Class
    Public Class _IImageKitEvents_StartLoadEvent
    End Class
    Public Class _IImageKitEvents_EndLoadEvent
    End Class
    Public Class _IImageKitEvents_StartSaveEvent
    End Class
    Public Class _IImageKitEvents_EndSaveEvent
    End Class
    Public Class _IImageKitEvents_BeforeScanEvent
    End Class
    Public Class _IImageKitEvents_ScanningEvent
    End Class
    Public Class _IImageKitEvents_AfterScanEvent
    End Class
    Public Class _IImageKitEvents_SelEditFuncEvent
    End Class
    Public Class _IImageKitEvents_SelEditObjEvent
    End Class
    Public Class _IImageKitEvents_StartPopUpMenuEvent
    End Class
    Public Class _IImageKitEvents_EditToolBarEvent
    End Class
    Public Class _IImageKitEvents_PanWindowEvent
    End Class
    Public Class _IImageKitEvents_ClickOnPanWindowEvent
    End Class
    Public Class _IImageKitEvents_MagnifierMouseDownEvent
    End Class
    Public Class _IImageKitEvents_MagnifierMouseMoveEvent
    End Class
    Public Class _IImageKitEvents_MagnifierMouseUpEvent
    End Class

    Public Delegate Sub _IImageKitEvents_KeyDownEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_KeyDownEvent)
    Public Delegate Sub _IImageKitEvents_KeyPressEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_KeyPressEvent)
    Public Delegate Sub _IImageKitEvents_KeyUpEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_KeyUpEvent)
    Public Delegate Sub _IImageKitEvents_MouseDownEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MouseDownEvent)
    Public Delegate Sub _IImageKitEvents_MouseMoveEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MouseMoveEvent)
    Public Delegate Sub _IImageKitEvents_MouseUpEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MouseUpEvent)
    Public Delegate Sub _IImageKitEvents_StartDispImageEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_StartDispImageEvent)
    Public Delegate Sub _IImageKitEvents_EndDispImageEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_EndDispImageEvent)
    Public Delegate Sub _IImageKitEvents_GetDragDropFileNameEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_GetDragDropFileNameEvent)
    Public Delegate Sub _IImageKitEvents_ScrollDispImageEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_ScrollDispImageEvent)
    Public Delegate Sub _IImageKitEvents_MouseWheelUpImageEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MouseWheelUpImageEvent)
    Public Delegate Sub _IImageKitEvents_MouseWheelDownImageEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MouseWheelDownImageEvent)
    Public Delegate Sub _IImageKitEvents_MouseDownSelectLayerImageEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MouseDownSelectLayerImageEvent)
    Public Delegate Sub _IImageKitEvents_MouseUpSelectLayerImageEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MouseUpSelectLayerImageEvent)
    Public Delegate Sub _IImageKitEvents_MouseDownImageEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MouseDownImageEvent)
    Public Delegate Sub _IImageKitEvents_MouseUpImageEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MouseUpImageEvent)
    Public Delegate Sub _IImageKitEvents_MouseMoveImageEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MouseMoveImageEvent)
    Public Delegate Sub _IImageKitEvents_ProgressEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_ProgressEvent)
    Public Delegate Sub _IImageKitEvents_StartLoadEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_StartLoadEvent)
    Public Delegate Sub _IImageKitEvents_EndLoadEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_EndLoadEvent)
    Public Delegate Sub _IImageKitEvents_StartSaveEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_StartSaveEvent)
    Public Delegate Sub _IImageKitEvents_EndSaveEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_EndSaveEvent)
    Public Delegate Sub _IImageKitEvents_BeforeScanEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_BeforeScanEvent)
    Public Delegate Sub _IImageKitEvents_ScanningEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_ScanningEvent)
    Public Delegate Sub _IImageKitEvents_AfterScanEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_AfterScanEvent)
    Public Delegate Sub _IImageKitEvents_SelEditFuncEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_SelEditFuncEvent)
    Public Delegate Sub _IImageKitEvents_SelEditObjEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_SelEditObjEvent)
    Public Delegate Sub _IImageKitEvents_StartPopUpMenuEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_StartPopUpMenuEvent)
    Public Delegate Sub _IImageKitEvents_EditToolBarEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_EditToolBarEvent)
    Public Delegate Sub _IImageKitEvents_PanWindowEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_PanWindowEvent)
    Public Delegate Sub _IImageKitEvents_ClickOnPanWindowEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_ClickOnPanWindowEvent)
    Public Delegate Sub _IImageKitEvents_MagnifierMouseDownEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MagnifierMouseDownEvent)
    Public Delegate Sub _IImageKitEvents_MagnifierMouseMoveEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MagnifierMouseMoveEvent)
    Public Delegate Sub _IImageKitEvents_MagnifierMouseUpEventHandler(ByVal sender As Object, ByVal e As _IImageKitEvents_MagnifierMouseUpEvent)

End Namespace
