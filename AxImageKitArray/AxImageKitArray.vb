' Gathers several ImageKit ActiveX controls into one indexed array, in the VB6 control-array
' manner, on top of the VB6 compatibility base class. Through the extender provider, each control
' on the design surface gains an Index property. The Get/Set/ShouldSerialize/Reset Index methods
' hand that property to the base class, which keeps the control-to-index mapping that the default
' Item property reads back. Each control event travels from the member control through a private
' Handle method into the array event of the same name, with the raising control kept as sender.
' One handler can therefore serve every element and find the element with GetIndex.
' HookUpControlEvents installs a forward only for those array events that already have a
' subscriber when it runs.
Option Strict Off
Option Explicit On
Imports AxIMAGEKIT7Lib

''' <summary>
''' Declares that this component supplies an Index property to AxImageKit controls; the component
''' model finds the accessors by the names GetIndex and SetIndex, so renaming them would remove the
''' property from the designer.
''' </summary>
<System.ComponentModel.ProvideProperty("Index", GetType(AxIMAGEKIT7Lib.AxImageKit))> _
Public Class AxImageKitArray
	Inherits Microsoft.VisualBasic.Compatibility.VB6.BaseOcxArray
	Implements System.ComponentModel.IExtenderProvider
	
    ''' <summary>
    ''' Each event mirrors a control event with the same argument type. VB gives every event a
    ''' hidden backing field named with an Event suffix, so ClickEvent is stored in ClickEventEvent
    ''' and Progress in ProgressEvent, and HookUpControlEvents tests those fields. The sender passed
    ''' on is the member control, not the array.
    ''' </summary>
    Public Event ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DblClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event KeyDownEvent(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_KeyDownEvent)
    Public Event KeyPressEvent(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_KeyPressEvent)
    Public Event KeyUpEvent(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_KeyUpEvent)
    Public Event MouseDownEvent(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseDownEvent)
    Public Event MouseMoveEvent(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseMoveEvent)
    Public Event MouseUpEvent(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseUpEvent)
    Public Event StartDispImage(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_StartDispImageEvent)
    Public Event EndDispImage(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_EndDispImageEvent)
    Public Event GetDragDropFileName(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_GetDragDropFileNameEvent)
    Public Event ScrollDispImage(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_ScrollDispImageEvent)
    Public Event MouseWheelUpImage(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseWheelUpImageEvent)
    Public Event MouseWheelDownImage(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseWheelDownImageEvent)
    Public Event MouseDownSelectLayerImage(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseDownSelectLayerImageEvent)
    Public Event MouseUpSelectLayerImage(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseUpSelectLayerImageEvent)
    Public Event MouseDownImage(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseDownImageEvent)
    Public Event MouseUpImage(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseUpImageEvent)
    Public Event MouseMoveImage(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseMoveImageEvent)
    Public Event Progress(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_ProgressEvent)
    Public Event StartLoad(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_StartLoadEvent)
    Public Event EndLoad(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_EndLoadEvent)
    Public Event StartSave(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_StartSaveEvent)
    Public Event EndSave(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_EndSaveEvent)
    Public Event BeforeScan(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_BeforeScanEvent)
    Public Event Scanning(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_ScanningEvent)
    Public Event AfterScan(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_AfterScanEvent)
    ''' <summary>
    ''' This pair, EndPopUpMenu and the vector-to-raster pair carry plain EventArgs, so their
    ''' forwards use System.EventHandler instead of a library delegate.
    ''' </summary>
    Public Event StartRasterToVector(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EndRasterToVector(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event SelEditFunc(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_SelEditFuncEvent)
    Public Event SelEditObj(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_SelEditObjEvent)
    Public Event StartPopUpMenu(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_StartPopUpMenuEvent)
    Public Event EndPopUpMenu(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EditToolBar(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_EditToolBarEvent)
    Public Event PanWindowEvent(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_PanWindowEvent)
    Public Event ClickOnPanWindow(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_ClickOnPanWindowEvent)
    Public Event MagnifierMouseDown(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MagnifierMouseDownEvent)
    Public Event MagnifierMouseMove(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MagnifierMouseMoveEvent)
    Public Event MagnifierMouseUp(ByVal sender As Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MagnifierMouseUpEvent)
    Public Event StartVectorToRaster(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EndVectorToRaster(ByVal sender As Object, ByVal e As System.EventArgs)
	
	Public Sub New()
		MyBase.New()
	End Sub
	
	''' <summary>
	''' Overload for callers holding an IContainer; the container goes straight to the base class
	''' constructor.
	''' </summary>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New(Container)
	End Sub
	
	<System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
	Public Function CanExtend(ByVal target As Object) As Boolean Implements System.ComponentModel.IExtenderProvider.CanExtend
		' A target that is not an AxImageKit skips the assignment, so the function returns False,
		' the Boolean default, and the Index property is offered only on ImageKit controls; for
		' those the base class decides.
		If TypeOf target Is AxIMAGEKIT7Lib.AxImageKit Then
			CanExtend = BaseCanExtend(target)
		End If
	End Function
	
	
	''' <summary>
	''' Left browsable so that handlers of the array's events can turn the sender into an element
	''' number, for example GetIndex(CType(sender, AxImageKit)) inside a Progress handler.
	''' </summary>
	Public Function GetIndex(ByVal o As AxIMAGEKIT7Lib.AxImageKit) As Short
		GetIndex = BaseGetIndex(o)
	End Function
	
	<System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
	Public Sub SetIndex(ByVal o As AxIMAGEKIT7Lib.AxImageKit, ByVal Index As Short)
		BaseSetIndex(o, Index)
	End Sub
	
	<System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
	Public Function ShouldSerializeIndex(ByVal o As AxIMAGEKIT7Lib.AxImageKit) As Boolean
		ShouldSerializeIndex = BaseShouldSerializeIndex(o)
	End Function
	
	<System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
	Public Sub ResetIndex(ByVal o As AxIMAGEKIT7Lib.AxImageKit)
		BaseResetIndex(o)
	End Sub
	
	''' <summary>
	''' Default property, so arr(3) yields the control recorded under index 3. CType turns the
	''' base's Object result into an AxImageKit; a Nothing result comes back as Nothing.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal Index As Short) As AxIMAGEKIT7Lib.AxImageKit
		Get
			Item = CType(BaseGetItem(Index), AxIMAGEKIT7Lib.AxImageKit)
		End Get
	End Property
	
	
	''' <summary>
	''' Each Handle method is the delegate installed on a member control and re-raises with the
	''' original sender and argument object. Subscribers of the array therefore receive the very
	''' object the control raised with, and any field they set on it is set on that object.
	''' </summary>
	Private Sub HandleClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent ClickEvent(sender, e)
	End Sub
	
	Private Sub HandleDblClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent DblClick(sender, e)
	End Sub
	
	''' <summary>
	''' Key events keep the library's own argument classes, so the key data the control supplies
	''' passes through unchanged.
	''' </summary>
	Private Sub HandleKeyDownEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_KeyDownEvent)
		RaiseEvent KeyDownEvent(sender, e)
	End Sub
	
	Private Sub HandleKeyPressEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_KeyPressEvent)
		RaiseEvent KeyPressEvent(sender, e)
	End Sub
	
	Private Sub HandleKeyUpEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_KeyUpEvent)
		RaiseEvent KeyUpEvent(sender, e)
	End Sub
	
	Private Sub HandleMouseDownEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseDownEvent)
		RaiseEvent MouseDownEvent(sender, e)
	End Sub
	
	Private Sub HandleMouseMoveEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseMoveEvent)
		RaiseEvent MouseMoveEvent(sender, e)
	End Sub
	
	Private Sub HandleMouseUpEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseUpEvent)
		RaiseEvent MouseUpEvent(sender, e)
	End Sub
	
	''' <summary>
	''' The display, drag-drop and scroll forwards follow the same pattern; no filtering or ordering
	''' is added between control and subscriber.
	''' </summary>
	Private Sub HandleStartDispImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_StartDispImageEvent)
		RaiseEvent StartDispImage(sender, e)
	End Sub
	
	Private Sub HandleEndDispImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_EndDispImageEvent)
		RaiseEvent EndDispImage(sender, e)
	End Sub
	
	Private Sub HandleGetDragDropFileName(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_GetDragDropFileNameEvent)
		RaiseEvent GetDragDropFileName(sender, e)
	End Sub
	
	Private Sub HandleScrollDispImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_ScrollDispImageEvent)
		RaiseEvent ScrollDispImage(sender, e)
	End Sub
	
	Private Sub HandleMouseWheelUpImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseWheelUpImageEvent)
		RaiseEvent MouseWheelUpImage(sender, e)
	End Sub
	
	Private Sub HandleMouseWheelDownImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseWheelDownImageEvent)
		RaiseEvent MouseWheelDownImage(sender, e)
	End Sub
	
	Private Sub HandleMouseDownSelectLayerImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseDownSelectLayerImageEvent)
		RaiseEvent MouseDownSelectLayerImage(sender, e)
	End Sub
	
	Private Sub HandleMouseUpSelectLayerImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseUpSelectLayerImageEvent)
		RaiseEvent MouseUpSelectLayerImage(sender, e)
	End Sub
	
	Private Sub HandleMouseDownImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseDownImageEvent)
		RaiseEvent MouseDownImage(sender, e)
	End Sub
	
	Private Sub HandleMouseUpImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseUpImageEvent)
		RaiseEvent MouseUpImage(sender, e)
	End Sub
	
	Private Sub HandleMouseMoveImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MouseMoveImageEvent)
		RaiseEvent MouseMoveImage(sender, e)
	End Sub
	
	''' <summary>
	''' Progress is raised synchronously on the thread the control raised it on; a slow subscriber
	''' delays the control for as long as it runs, since nothing is queued here.
	''' </summary>
	Private Sub HandleProgress(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_ProgressEvent)
		RaiseEvent Progress(sender, e)
	End Sub
	
	Private Sub HandleStartLoad(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_StartLoadEvent)
		RaiseEvent StartLoad(sender, e)
	End Sub
	
	Private Sub HandleEndLoad(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_EndLoadEvent)
		RaiseEvent EndLoad(sender, e)
	End Sub
	
	Private Sub HandleStartSave(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_StartSaveEvent)
		RaiseEvent StartSave(sender, e)
	End Sub
	
	Private Sub HandleEndSave(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_EndSaveEvent)
		RaiseEvent EndSave(sender, e)
	End Sub
	
	''' <summary>
	''' The three scan events are forwarded one for one; their order reaches subscribers exactly as
	''' the control raises them, because each forward only re-raises.
	''' </summary>
	Private Sub HandleBeforeScan(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_BeforeScanEvent)
		RaiseEvent BeforeScan(sender, e)
	End Sub
	
	Private Sub HandleScanning(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_ScanningEvent)
		RaiseEvent Scanning(sender, e)
	End Sub
	
	Private Sub HandleAfterScan(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_AfterScanEvent)
		RaiseEvent AfterScan(sender, e)
	End Sub
	
	Private Sub HandleStartRasterToVector(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent StartRasterToVector(sender, e)
	End Sub
	
	Private Sub HandleEndRasterToVector(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent EndRasterToVector(sender, e)
	End Sub
	
	Private Sub HandleSelEditFunc(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_SelEditFuncEvent)
		RaiseEvent SelEditFunc(sender, e)
	End Sub
	
	Private Sub HandleSelEditObj(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_SelEditObjEvent)
		RaiseEvent SelEditObj(sender, e)
	End Sub
	
	''' <summary>
	''' The popup-menu start carries library arguments while its end carries plain EventArgs, so the
	''' two forwards use different delegate types.
	''' </summary>
	Private Sub HandleStartPopUpMenu(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_StartPopUpMenuEvent)
		RaiseEvent StartPopUpMenu(sender, e)
	End Sub
	
	Private Sub HandleEndPopUpMenu(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent EndPopUpMenu(sender, e)
	End Sub
	
	Private Sub HandleEditToolBar(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_EditToolBarEvent)
		RaiseEvent EditToolBar(sender, e)
	End Sub
	
	Private Sub HandlePanWindowEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_PanWindowEvent)
		RaiseEvent PanWindowEvent(sender, e)
	End Sub
	
	Private Sub HandleClickOnPanWindow(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_ClickOnPanWindowEvent)
		RaiseEvent ClickOnPanWindow(sender, e)
	End Sub
	
	''' <summary>
	''' The magnifier mouse events keep their own argument classes, separate from the ordinary mouse
	''' events above.
	''' </summary>
	Private Sub HandleMagnifierMouseDown(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MagnifierMouseDownEvent)
		RaiseEvent MagnifierMouseDown(sender, e)
	End Sub
	
	Private Sub HandleMagnifierMouseMove(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MagnifierMouseMoveEvent)
		RaiseEvent MagnifierMouseMove(sender, e)
	End Sub
	
	Private Sub HandleMagnifierMouseUp(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7Lib._IImageKitEvents_MagnifierMouseUpEvent)
		RaiseEvent MagnifierMouseUp(sender, e)
	End Sub
	
	Private Sub HandleStartVectorToRaster(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent StartVectorToRaster(sender, e)
	End Sub
	
	Private Sub HandleEndVectorToRaster(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent EndVectorToRaster(sender, e)
	End Sub
	
	''' <summary>
	''' Tells the base class which control type the array holds.
	''' </summary>
	Protected Overrides Function GetControlInstanceType() As System.Type
		Return GetType(AxIMAGEKIT7Lib.AxImageKit)
	End Function
	
	
	Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
		' CType throws InvalidCastException when o is not an AxImageKit, so only ImageKit controls
		' may be hooked.
		Dim ctl As AxIMAGEKIT7Lib.AxImageKit = CType(o, AxIMAGEKIT7Lib.AxImageKit)
		' The base class's own event wiring runs first, before any ImageKit-specific forwards are
		' added.
		MyBase.HookUpControlEvents(o)
		' A forward is installed only when the array event's backing field is not Nothing, that
		' is, when something already subscribes. If a form handles only Progress, then only
		' HandleProgress is attached and clicks never reach HandleClickEvent. A handler added to
		' the array after this method has run for a control is not wired to that control by this
		' method.
		If Not ClickEventEvent Is Nothing Then
			AddHandler ctl.ClickEvent, New System.EventHandler(AddressOf Me.HandleClickEvent)
		End If
        If Not DblClickEvent Is Nothing Then
            AddHandler ctl.DblClick, New System.EventHandler(AddressOf Me.HandleDblClick)
        End If
        If Not KeyDownEventEvent Is Nothing Then
            ' The delegate type must match the control event's signature, so each argument type
            ' has its own library handler class.
            AddHandler ctl.KeyDownEvent, New AxIMAGEKIT7Lib._IImageKitEvents_KeyDownEventHandler(AddressOf Me.HandleKeyDownEvent)
        End If
        If Not KeyPressEventEvent Is Nothing Then
            AddHandler ctl.KeyPressEvent, New AxIMAGEKIT7Lib._IImageKitEvents_KeyPressEventHandler(AddressOf Me.HandleKeyPressEvent)
        End If
        If Not KeyUpEventEvent Is Nothing Then
            AddHandler ctl.KeyUpEvent, New AxIMAGEKIT7Lib._IImageKitEvents_KeyUpEventHandler(AddressOf Me.HandleKeyUpEvent)
        End If
        If Not MouseDownEventEvent Is Nothing Then
            AddHandler ctl.MouseDownEvent, New AxIMAGEKIT7Lib._IImageKitEvents_MouseDownEventHandler(AddressOf Me.HandleMouseDownEvent)
        End If
        If Not MouseMoveEventEvent Is Nothing Then
            AddHandler ctl.MouseMoveEvent, New AxIMAGEKIT7Lib._IImageKitEvents_MouseMoveEventHandler(AddressOf Me.HandleMouseMoveEvent)
        End If
        If Not MouseUpEventEvent Is Nothing Then
            AddHandler ctl.MouseUpEvent, New AxIMAGEKIT7Lib._IImageKitEvents_MouseUpEventHandler(AddressOf Me.HandleMouseUpEvent)
        End If
        If Not StartDispImageEvent Is Nothing Then
            AddHandler ctl.StartDispImage, New AxIMAGEKIT7Lib._IImageKitEvents_StartDispImageEventHandler(AddressOf Me.HandleStartDispImage)
        End If
        If Not EndDispImageEvent Is Nothing Then
            AddHandler ctl.EndDispImage, New AxIMAGEKIT7Lib._IImageKitEvents_EndDispImageEventHandler(AddressOf Me.HandleEndDispImage)
        End If
        ' The drag-drop file name event uses the same subscriber-present test as the others;
        ' without an array subscriber, the control's event has no forward.
        If Not GetDragDropFileNameEvent Is Nothing Then
            AddHandler ctl.GetDragDropFileName, New AxIMAGEKIT7Lib._IImageKitEvents_GetDragDropFileNameEventHandler(AddressOf Me.HandleGetDragDropFileName)
        End If
        If Not ScrollDispImageEvent Is Nothing Then
            AddHandler ctl.ScrollDispImage, New AxIMAGEKIT7Lib._IImageKitEvents_ScrollDispImageEventHandler(AddressOf Me.HandleScrollDispImage)
        End If
        If Not MouseWheelUpImageEvent Is Nothing Then
            AddHandler ctl.MouseWheelUpImage, New AxIMAGEKIT7Lib._IImageKitEvents_MouseWheelUpImageEventHandler(AddressOf Me.HandleMouseWheelUpImage)
        End If
        If Not MouseWheelDownImageEvent Is Nothing Then
            AddHandler ctl.MouseWheelDownImage, New AxIMAGEKIT7Lib._IImageKitEvents_MouseWheelDownImageEventHandler(AddressOf Me.HandleMouseWheelDownImage)
        End If
        If Not MouseDownSelectLayerImageEvent Is Nothing Then
            AddHandler ctl.MouseDownSelectLayerImage, New AxIMAGEKIT7Lib._IImageKitEvents_MouseDownSelectLayerImageEventHandler(AddressOf Me.HandleMouseDownSelectLayerImage)
        End If
        If Not MouseUpSelectLayerImageEvent Is Nothing Then
            AddHandler ctl.MouseUpSelectLayerImage, New AxIMAGEKIT7Lib._IImageKitEvents_MouseUpSelectLayerImageEventHandler(AddressOf Me.HandleMouseUpSelectLayerImage)
        End If
        If Not MouseDownImageEvent Is Nothing Then
            AddHandler ctl.MouseDownImage, New AxIMAGEKIT7Lib._IImageKitEvents_MouseDownImageEventHandler(AddressOf Me.HandleMouseDownImage)
        End If
        If Not MouseUpImageEvent Is Nothing Then
            AddHandler ctl.MouseUpImage, New AxIMAGEKIT7Lib._IImageKitEvents_MouseUpImageEventHandler(AddressOf Me.HandleMouseUpImage)
        End If
        If Not MouseMoveImageEvent Is Nothing Then
            AddHandler ctl.MouseMoveImage, New AxIMAGEKIT7Lib._IImageKitEvents_MouseMoveImageEventHandler(AddressOf Me.HandleMouseMoveImage)
        End If
        ' ProgressEvent is the compiler's backing field for the Progress event above, not a
        ' separate event.
        If Not ProgressEvent Is Nothing Then
            AddHandler ctl.Progress, New AxIMAGEKIT7Lib._IImageKitEvents_ProgressEventHandler(AddressOf Me.HandleProgress)
        End If
        If Not StartLoadEvent Is Nothing Then
            AddHandler ctl.StartLoad, New AxIMAGEKIT7Lib._IImageKitEvents_StartLoadEventHandler(AddressOf Me.HandleStartLoad)
        End If
        If Not EndLoadEvent Is Nothing Then
            AddHandler ctl.EndLoad, New AxIMAGEKIT7Lib._IImageKitEvents_EndLoadEventHandler(AddressOf Me.HandleEndLoad)
        End If
        If Not StartSaveEvent Is Nothing Then
            AddHandler ctl.StartSave, New AxIMAGEKIT7Lib._IImageKitEvents_StartSaveEventHandler(AddressOf Me.HandleStartSave)
        End If
        If Not EndSaveEvent Is Nothing Then
            AddHandler ctl.EndSave, New AxIMAGEKIT7Lib._IImageKitEvents_EndSaveEventHandler(AddressOf Me.HandleEndSave)
        End If
        If Not BeforeScanEvent Is Nothing Then
            AddHandler ctl.BeforeScan, New AxIMAGEKIT7Lib._IImageKitEvents_BeforeScanEventHandler(AddressOf Me.HandleBeforeScan)
        End If
        If Not ScanningEvent Is Nothing Then
            AddHandler ctl.Scanning, New AxIMAGEKIT7Lib._IImageKitEvents_ScanningEventHandler(AddressOf Me.HandleScanning)
        End If
        If Not AfterScanEvent Is Nothing Then
            AddHandler ctl.AfterScan, New AxIMAGEKIT7Lib._IImageKitEvents_AfterScanEventHandler(AddressOf Me.HandleAfterScan)
        End If
        ' Argument-free events take System.EventHandler, matching the plain EventArgs signature of
        ' HandleStartRasterToVector.
        If Not StartRasterToVectorEvent Is Nothing Then
            AddHandler ctl.StartRasterToVector, New System.EventHandler(AddressOf Me.HandleStartRasterToVector)
        End If
        If Not EndRasterToVectorEvent Is Nothing Then
            AddHandler ctl.EndRasterToVector, New System.EventHandler(AddressOf Me.HandleEndRasterToVector)
        End If
        If Not SelEditFuncEvent Is Nothing Then
            AddHandler ctl.SelEditFunc, New AxIMAGEKIT7Lib._IImageKitEvents_SelEditFuncEventHandler(AddressOf Me.HandleSelEditFunc)
        End If
        If Not SelEditObjEvent Is Nothing Then
            AddHandler ctl.SelEditObj, New AxIMAGEKIT7Lib._IImageKitEvents_SelEditObjEventHandler(AddressOf Me.HandleSelEditObj)
        End If
        If Not StartPopUpMenuEvent Is Nothing Then
            AddHandler ctl.StartPopUpMenu, New AxIMAGEKIT7Lib._IImageKitEvents_StartPopUpMenuEventHandler(AddressOf Me.HandleStartPopUpMenu)
        End If
        If Not EndPopUpMenuEvent Is Nothing Then
            AddHandler ctl.EndPopUpMenu, New System.EventHandler(AddressOf Me.HandleEndPopUpMenu)
        End If
        If Not EditToolBarEvent Is Nothing Then
            AddHandler ctl.EditToolBar, New AxIMAGEKIT7Lib._IImageKitEvents_EditToolBarEventHandler(AddressOf Me.HandleEditToolBar)
        End If
        ' The double suffix arises because the event is itself named PanWindowEvent, so its
        ' backing field is PanWindowEventEvent.
        If Not PanWindowEventEvent Is Nothing Then
            AddHandler ctl.PanWindowEvent, New AxIMAGEKIT7Lib._IImageKitEvents_PanWindowEventHandler(AddressOf Me.HandlePanWindowEvent)
        End If
        If Not ClickOnPanWindowEvent Is Nothing Then
            AddHandler ctl.ClickOnPanWindow, New AxIMAGEKIT7Lib._IImageKitEvents_ClickOnPanWindowEventHandler(AddressOf Me.HandleClickOnPanWindow)
        End If
        If Not MagnifierMouseDownEvent Is Nothing Then
            AddHandler ctl.MagnifierMouseDown, New AxIMAGEKIT7Lib._IImageKitEvents_MagnifierMouseDownEventHandler(AddressOf Me.HandleMagnifierMouseDown)
        End If
        If Not MagnifierMouseMoveEvent Is Nothing Then
            AddHandler ctl.MagnifierMouseMove, New AxIMAGEKIT7Lib._IImageKitEvents_MagnifierMouseMoveEventHandler(AddressOf Me.HandleMagnifierMouseMove)
        End If
        If Not MagnifierMouseUpEvent Is Nothing Then
            AddHandler ctl.MagnifierMouseUp, New AxIMAGEKIT7Lib._IImageKitEvents_MagnifierMouseUpEventHandler(AddressOf Me.HandleMagnifierMouseUp)
        End If
        ' The vector-to-raster pair is wired like the raster-to-vector pair, each only when the
        ' array event has a subscriber.
        If Not StartVectorToRasterEvent Is Nothing Then
            AddHandler ctl.StartVectorToRaster, New System.EventHandler(AddressOf Me.HandleStartVectorToRaster)
        End If
        ' Last of the forwards; an event added to the class also needs a Handle method and a
        ' matching check here, or its array event is never raised.
        If Not EndVectorToRasterEvent Is Nothing Then
            AddHandler ctl.EndVectorToRaster, New System.EventHandler(AddressOf Me.HandleEndVectorToRaster)
        End If
    End Sub
	
End Class
