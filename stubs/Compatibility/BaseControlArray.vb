' Stands in for BaseControlArray and BaseOcxArray of Microsoft.VisualBasic.Compatibility.VB6:
' the bases of the control arrays (the typed arrays in ControlArrays.vb and the ImageKit arrays
' of 001 and 002). Written from what those callers use.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' Keeps the controls of one array by Short index (indices may be sparse) and hooks each
    ''' control's events up exactly once: at EndInit, when the form's Handles subscriptions on the
    ''' WithEvents array field already exist, or at SetIndex for a control added after EndInit.
    ''' </summary>
    Public MustInherit Class BaseControlArray
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly m_Items As New SortedDictionary(Of Short, Object)
        Private ReadOnly m_Indices As New Dictionary(Of Object, Short)
        Private ReadOnly m_Hooked As New HashSet(Of Object)
        Private m_EndInitCalled As Boolean

        Protected Sub New()
            MyBase.New()
        End Sub

        ''' <summary>The array joins the form's container, so it is disposed with the form.</summary>
        Protected Sub New(ByVal Container As IContainer)
            MyBase.New()
            Container.Add(Me)
        End Sub

        Protected Function BaseCanExtend(ByVal target As Object) As Boolean
            Return GetControlInstanceType().IsInstanceOfType(target)
        End Function

        Protected Function BaseGetIndex(ByVal o As Object) As Short
            Return m_Indices(o)
        End Function

        Protected Sub BaseSetIndex(ByVal o As Object, ByVal Index As Short, Optional ByVal fIsDynamic As Boolean = False)
            Dim oldIndex As Short
            If m_Indices.TryGetValue(o, oldIndex) Then m_Items.Remove(oldIndex)
            Dim previous As Object = Nothing
            If m_Items.TryGetValue(Index, previous) Then m_Indices.Remove(previous)
            m_Items(Index) = o
            m_Indices(o) = Index
            If m_EndInitCalled Then HookUp(o)
        End Sub

        Protected Function BaseShouldSerializeIndex(ByVal o As Object) As Boolean
            Return m_Indices.ContainsKey(o)
        End Function

        Protected Sub BaseResetIndex(ByVal o As Object)
            Dim index As Short
            If m_Indices.TryGetValue(o, index) Then
                m_Indices.Remove(o)
                m_Items.Remove(index)
            End If
        End Sub

        ''' <summary>Nothing for an index that holds no control.</summary>
        Protected Function BaseGetItem(ByVal Index As Short) As Object
            Dim o As Object = Nothing
            m_Items.TryGetValue(Index, o)
            Return o
        End Function

        Protected MustOverride Function GetControlInstanceType() As Type

        Protected MustOverride Sub HookUpControlEvents(ByVal o As Object)

        Private Sub HookUp(ByVal o As Object)
            If m_Hooked.Add(o) Then HookUpControlEvents(o)
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
            m_EndInitCalled = True
            For Each o As Object In New List(Of Object)(m_Items.Values)
                HookUp(o)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Base of the arrays of ActiveX controls (001, 002). Their HookUpControlEvents calls this one
    ''' first and then wires the control's own events.
    ''' </summary>
    Public MustInherit Class BaseOcxArray
        Inherits BaseControlArray

        Protected Sub New()
            MyBase.New()
        End Sub

        Protected Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' The program handles no common control event (Enter, Leave, Resize, ...) through an
        ''' ActiveX array, so this base declares none and has nothing to wire.
        ''' </summary>
        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
        End Sub
    End Class

End Namespace
