' Groups ImageKit thumbnail ActiveX controls into a VB6-style control array indexed by a Short,
' building on the compatibility library's BaseOcxArray. As an IExtenderProvider it gives each
' thumbnail control an Index property in the designer, and the Get, Set, ShouldSerialize and Reset
' methods pass that property to the base class bookkeeping. When the base class hooks a control,
' HookUpControlEvents subscribes private handlers that re-raise that control's events from the
' array with the original sender, so one handler can serve every element. Forwarding for an event
' is attached only if the array's own event already has a subscriber at the moment the control is
' hooked.
Imports System.ComponentModel

''' <summary>
''' ProvideProperty names the extender property, and the designer finds its accessors by the
''' GetIndex and SetIndex naming convention, so renaming either method detaches Index from the
''' Properties window.
''' </summary>
<ProvideProperty("Index", GetType(AxIMAGEKIT7THUMBLib.AxImageKitThumb))> Public Class AxImageKitThumbArray
    Inherits Microsoft.VisualBasic.Compatibility.VB6.BaseOcxArray
    Implements IExtenderProvider
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Lets designer-generated code pass the form's components container through to the base class.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New(Container)
    End Sub
    ''' <summary>
    ''' Each event mirrors one thumbnail control event with the same argument type. VB creates a
    ''' hidden backing field for each event by appending Event to its name, so ClickEvent is backed
    ''' by ClickEventEvent and DblClick by DblClickEvent; HookUpControlEvents tests these fields.
    ''' </summary>
    Public Event ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event KeyDownEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyDownEvent)
    Public Event KeyPressEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyPressEvent)
    Public Event KeyUpEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyUpEvent)
    Public Event MouseDownEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseDownEvent)
    Public Event MouseMoveEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseMoveEvent)
    Public Event MouseUpEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseUpEvent)
    Public Event StartLoadFile(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_StartLoadFileEvent)
    Public Event EndLoadFile(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_EndLoadFileEvent)
    Public Event SelectFile(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_SelectFileEvent)
    Public Event MouseMoveOnThumb(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseMoveOnThumbEvent)
    Public Event ShowThumbImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_ShowThumbImageEvent)
    Public Event DropFileInThumb(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_DropFileInThumbEvent)
    ''' <summary>
    ''' For a target of any other type the function ends without a Return, so it yields False, the
    ''' default Boolean, and the designer offers Index only on thumbnail controls.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> Public Function CanExtend(ByVal target As Object) As Boolean Implements IExtenderProvider.CanExtend
        If TypeOf target Is AxIMAGEKIT7THUMBLib.AxImageKitThumb Then
            Return BaseCanExtend(target)
        End If
    End Function
    ''' <summary>
    ''' An event handler shared by the whole array can cast sender to AxImageKitThumb and pass it
    ''' here to learn which element raised the event.
    ''' </summary>
    Public Function [GetIndex](ByVal o As AxIMAGEKIT7THUMBLib.AxImageKitThumb) As Short
        Return BaseGetIndex(o)
    End Function
    ''' <summary>
    ''' Hidden from IntelliSense because designer-generated code calls it to place each control in
    ''' the array.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> Public Sub [SetIndex](ByVal o As AxIMAGEKIT7THUMBLib.AxImageKitThumb, ByVal Index As Short)
        BaseSetIndex(o, Index, False)
    End Sub
    ''' <summary>
    ''' The designer calls this to decide whether it writes a SetIndex call for the control into the
    ''' form's code.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> Public Function ShouldSerializeIndex(ByVal o As AxIMAGEKIT7THUMBLib.AxImageKitThumb) As Boolean
        Return BaseShouldSerializeIndex(o)
    End Function
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> Public Sub [ResetIndex](ByVal o As AxIMAGEKIT7THUMBLib.AxImageKitThumb)
        BaseResetIndex(o)
    End Sub
    ''' <summary>
    ''' As the Default property it makes thumbs(2) the same as thumbs.Item(2); the CType cast throws
    ''' InvalidCastException if the base returns an object of another type.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Short) As AxIMAGEKIT7THUMBLib.AxImageKitThumb
        Get
            Item = CType(BaseGetItem(Index), AxIMAGEKIT7THUMBLib.AxImageKitThumb)
        End Get
    End Property
    ''' <summary>
    ''' Tells the base class which control type the array holds.
    ''' </summary>
    Protected Overrides Function GetControlInstanceType() As System.Type
        Return GetType(AxIMAGEKIT7THUMBLib.AxImageKitThumb)
    End Function
    ''' <summary>
    ''' Runs for each control the base class hooks, and each forwarding handler is attached then or
    ''' not at all. If code subscribes to SelectFile only after the controls are hooked,
    ''' SelectFileEvent was still Nothing during hooking, so no forwarding handler was attached and
    ''' those controls never raise the array's SelectFile.
    ''' </summary>
    Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
        Dim ctl As AxIMAGEKIT7THUMBLib.AxImageKitThumb = CType(o, AxIMAGEKIT7THUMBLib.AxImageKitThumb)
        ' The base hookup runs before the event-specific handlers are added.
        MyBase.HookUpControlEvents(o)

        ' Attaching a forwarder only when someone already listens spares controls from forwarding
        ' events that nobody handles.
        If ClickEventEvent IsNot Nothing Then
            AddHandler ctl.ClickEvent, New System.EventHandler(AddressOf HandleClickEvent)
        End If
        If DblClickEvent IsNot Nothing Then
            AddHandler ctl.DblClick, New System.EventHandler(AddressOf HandleDblClick)
        End If
        If KeyDownEventEvent IsNot Nothing Then
            AddHandler ctl.KeyDownEvent, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyDownEventHandler(AddressOf HandleKeyDownEvent)
        End If
        If KeyPressEventEvent IsNot Nothing Then
            AddHandler ctl.KeyPressEvent, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyPressEventHandler(AddressOf HandleKeyPressEvent)
        End If
        If KeyUpEventEvent IsNot Nothing Then
            AddHandler ctl.KeyUpEvent, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyUpEventHandler(AddressOf HandleKeyUpEvent)
        End If
        If MouseDownEventEvent IsNot Nothing Then
            AddHandler ctl.MouseDownEvent, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseDownEventHandler(AddressOf HandleMouseDownEvent)
        End If
        If MouseMoveEventEvent IsNot Nothing Then
            AddHandler ctl.MouseMoveEvent, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseMoveEventHandler(AddressOf HandleMouseMoveEvent)
        End If
        If MouseUpEventEvent IsNot Nothing Then
            AddHandler ctl.MouseUpEvent, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseUpEventHandler(AddressOf HandleMouseUpEvent)
        End If
        If StartLoadFileEvent IsNot Nothing Then
            AddHandler ctl.StartLoadFile, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_StartLoadFileEventHandler(AddressOf HandleStartLoadFile)
        End If
        If EndLoadFileEvent IsNot Nothing Then
            AddHandler ctl.EndLoadFile, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_EndLoadFileEventHandler(AddressOf HandleEndLoadFile)
        End If
        If SelectFileEvent IsNot Nothing Then
            AddHandler ctl.SelectFile, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_SelectFileEventHandler(AddressOf HandleSelectFile)
        End If
        If MouseMoveOnThumbEvent IsNot Nothing Then
            AddHandler ctl.MouseMoveOnThumb, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseMoveOnThumbEventHandler(AddressOf HandleMouseMoveOnThumb)
        End If
        If ShowThumbImageEvent IsNot Nothing Then
            AddHandler ctl.ShowThumbImage, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_ShowThumbImageEventHandler(AddressOf HandleShowThumbImage)
        End If
        If DropFileInThumbEvent IsNot Nothing Then
            AddHandler ctl.DropFileInThumb, New AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_DropFileInThumbEventHandler(AddressOf HandleDropFileInThumb)
        End If
    End Sub
    ''' <summary>
    ''' Each handler passes the sender on unchanged, so subscribers see the individual control
    ''' rather than the array.
    ''' </summary>
    Private Sub HandleClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent ClickEvent(sender, e)
    End Sub
    Private Sub HandleDblClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent DblClick(sender, e)
    End Sub
    Private Sub HandleKeyDownEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyDownEvent)
        RaiseEvent KeyDownEvent(sender, e)
    End Sub
    Private Sub HandleKeyPressEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyPressEvent)
        RaiseEvent KeyPressEvent(sender, e)
    End Sub
    Private Sub HandleKeyUpEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyUpEvent)
        RaiseEvent KeyUpEvent(sender, e)
    End Sub
    Private Sub HandleMouseDownEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseDownEvent)
        RaiseEvent MouseDownEvent(sender, e)
    End Sub
    Private Sub HandleMouseMoveEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseMoveEvent)
        RaiseEvent MouseMoveEvent(sender, e)
    End Sub
    Private Sub HandleMouseUpEvent(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseUpEvent)
        RaiseEvent MouseUpEvent(sender, e)
    End Sub
    Private Sub HandleStartLoadFile(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_StartLoadFileEvent)
        RaiseEvent StartLoadFile(sender, e)
    End Sub
    Private Sub HandleEndLoadFile(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_EndLoadFileEvent)
        RaiseEvent EndLoadFile(sender, e)
    End Sub
    ''' <summary>
    ''' SelectFile is forwarded with the control's own event arguments object, so a subscriber reads
    ''' the selection details straight from e.
    ''' </summary>
    Private Sub HandleSelectFile(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_SelectFileEvent)
        RaiseEvent SelectFile(sender, e)
    End Sub
    Private Sub HandleMouseMoveOnThumb(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseMoveOnThumbEvent)
        RaiseEvent MouseMoveOnThumb(sender, e)
    End Sub
    Private Sub HandleShowThumbImage(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_ShowThumbImageEvent)
        RaiseEvent ShowThumbImage(sender, e)
    End Sub
    ''' <summary>
    ''' The last forwarder follows the same pattern: adding a new control event needs a Public
    ''' Event, a check in HookUpControlEvents and a handler like this one.
    ''' </summary>
    Private Sub HandleDropFileInThumb(ByVal sender As System.Object, ByVal e As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_DropFileInThumbEvent)
        RaiseEvent DropFileInThumb(sender, e)
    End Sub
End Class
