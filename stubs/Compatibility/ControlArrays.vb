' Stands in for LabelArray, TextBoxArray, ComboBoxArray, GroupBoxArray, RadioButtonArray and
' PanelArray of Microsoft.VisualBasic.Compatibility.VB6: the control arrays the form designers
' build (New(IContainer), BeginInit, SetIndex per element, EndInit) and the code indexes.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Class LabelArray
        Inherits BaseControlArray

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Public Function GetIndex(ByVal o As Label) As Short
            Return BaseGetIndex(o)
        End Function

        Public Sub SetIndex(ByVal o As Label, ByVal Index As Short)
            BaseSetIndex(o, Index)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As Label
            Get
                Return CType(BaseGetItem(Index), Label)
            End Get
        End Property

        Protected Overrides Function GetControlInstanceType() As Type
            Return GetType(Label)
        End Function

        ''' <summary>No label event is handled through the array.</summary>
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
        End Sub
    End Class

    Public Class TextBoxArray
        Inherits BaseControlArray

        Public Event Leave As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Public Function GetIndex(ByVal o As TextBox) As Short
            Return BaseGetIndex(o)
        End Function

        Public Sub SetIndex(ByVal o As TextBox, ByVal Index As Short)
            BaseSetIndex(o, Index)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As TextBox
            Get
                Return CType(BaseGetItem(Index), TextBox)
            End Get
        End Property

        Protected Overrides Function GetControlInstanceType() As Type
            Return GetType(TextBox)
        End Function

        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            AddHandler CType(o, TextBox).Leave, AddressOf HandleLeave
        End Sub

        ''' <summary>The element is passed on as the sender.</summary>
        Private Sub HandleLeave(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Leave(sender, e)
        End Sub
    End Class

    Public Class ComboBoxArray
        Inherits BaseControlArray

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Public Function GetIndex(ByVal o As ComboBox) As Short
            Return BaseGetIndex(o)
        End Function

        Public Sub SetIndex(ByVal o As ComboBox, ByVal Index As Short)
            BaseSetIndex(o, Index)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As ComboBox
            Get
                Return CType(BaseGetItem(Index), ComboBox)
            End Get
        End Property

        Protected Overrides Function GetControlInstanceType() As Type
            Return GetType(ComboBox)
        End Function

        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            AddHandler CType(o, ComboBox).SelectedIndexChanged, AddressOf HandleSelectedIndexChanged
        End Sub

        ''' <summary>The element is passed on as the sender.</summary>
        Private Sub HandleSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelectedIndexChanged(sender, e)
        End Sub
    End Class

    Public Class GroupBoxArray
        Inherits BaseControlArray

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Public Function GetIndex(ByVal o As GroupBox) As Short
            Return BaseGetIndex(o)
        End Function

        Public Sub SetIndex(ByVal o As GroupBox, ByVal Index As Short)
            BaseSetIndex(o, Index)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As GroupBox
            Get
                Return CType(BaseGetItem(Index), GroupBox)
            End Get
        End Property

        Protected Overrides Function GetControlInstanceType() As Type
            Return GetType(GroupBox)
        End Function

        ''' <summary>No group box event is handled through the array.</summary>
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
        End Sub
    End Class

    Public Class RadioButtonArray
        Inherits BaseControlArray

        Public Event CheckedChanged As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Public Function GetIndex(ByVal o As RadioButton) As Short
            Return BaseGetIndex(o)
        End Function

        Public Sub SetIndex(ByVal o As RadioButton, ByVal Index As Short)
            BaseSetIndex(o, Index)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As RadioButton
            Get
                Return CType(BaseGetItem(Index), RadioButton)
            End Get
        End Property

        Protected Overrides Function GetControlInstanceType() As Type
            Return GetType(RadioButton)
        End Function

        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            AddHandler CType(o, RadioButton).CheckedChanged, AddressOf HandleCheckedChanged
        End Sub

        ''' <summary>The element is passed on as the sender.</summary>
        Private Sub HandleCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent CheckedChanged(sender, e)
        End Sub
    End Class

    Public Class PanelArray
        Inherits BaseControlArray

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Public Function GetIndex(ByVal o As Panel) As Short
            Return BaseGetIndex(o)
        End Function

        Public Sub SetIndex(ByVal o As Panel, ByVal Index As Short)
            BaseSetIndex(o, Index)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As Panel
            Get
                Return CType(BaseGetItem(Index), Panel)
            End Get
        End Property

        Protected Overrides Function GetControlInstanceType() As Type
            Return GetType(Panel)
        End Function

        ''' <summary>No panel event is handled through the array.</summary>
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
        End Sub
    End Class

End Namespace
