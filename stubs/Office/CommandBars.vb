' Stand-in for the command bars of Microsoft Office (Microsoft.Office.Core, office.dll), which Excel
' hands out through Application.CommandBars. The bars keep the menus a program adds; the Excel
' stand-in shows the active menu bar as the menus of its window, ShowPopup opens a bar as a context
' menu, and choosing a button raises its Click.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Core

    Public Enum MsoBarPosition
        msoBarPopup = 5
    End Enum

    Public Enum MsoButtonState
        msoButtonUp = 0
        msoButtonDown = -1
    End Enum

    Public Enum MsoButtonStyle
        msoButtonIconAndCaption = 3
    End Enum

    Public Enum MsoControlType
        msoControlButton = 1
        msoControlPopup = 10
    End Enum

    Public Class CommandBars
        Implements IEnumerable

        Private ReadOnly mBars As New List(Of CommandBar)
        ' Tells the host that what its menus show has changed.
        Friend ReadOnly Changed As Action

        Friend Sub New(changed As Action, menuBarName As String)
            Me.Changed = changed
            ActiveMenuBar = New CommandBar(Me, menuBarName)
            mBars.Add(ActiveMenuBar)
        End Sub

        Public ReadOnly Property ActiveMenuBar As CommandBar

        Default Public ReadOnly Property Item(Index As Object) As CommandBar
            Get
                Return Pick(mBars, Index, Function(b) b.Name)
            End Get
        End Property

        ' Position, MenuBar and Temporary change nothing here: every added bar is a popup that
        ' lives as long as the application.
        Public Function Add(Optional Name As Object = Nothing, Optional Position As Object = Nothing, Optional MenuBar As Object = Nothing, Optional Temporary As Object = Nothing) As CommandBar
            Dim bar As New CommandBar(Me, CStr(Name))
            mBars.Add(bar)
            Return bar
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of CommandBar)(mBars).GetEnumerator()
        End Function

        Friend Sub Remove(bar As CommandBar)
            mBars.Remove(bar)
            Changed()
        End Sub
    End Class

    Public Class CommandBar
        Private ReadOnly mBars As CommandBars
        Private ReadOnly mPopup As New ContextMenuStrip

        Friend Sub New(bars As CommandBars, name As String)
            mBars = bars
            Me.Name = name
            Controls = New CommandBarControls(bars)
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Controls As CommandBarControls

        Public Sub Delete()
            mBars.Remove(Me)
        End Sub

        ' Opens the bar as a context menu at the mouse pointer.
        Public Sub ShowPopup()
            mPopup.Items.Clear()
            Controls.Fill(mPopup.Items)
            mPopup.Show(Cursor.Position)
        End Sub
    End Class

    Public Class CommandBarControls
        Private ReadOnly mBars As CommandBars
        Private ReadOnly mItems As New List(Of CommandBarControl)

        Friend Sub New(bars As CommandBars)
            mBars = bars
        End Sub

        ' Adds a button (the default) or a popup; Before is the 1-based position to insert at.
        Public Function Add(Optional Type As Object = Nothing, Optional Id As Object = Nothing, Optional Parameter As Object = Nothing, Optional Before As Object = Nothing, Optional Temporary As Object = Nothing) As CommandBarControl
            Dim c As CommandBarControl
            If Given(Type) AndAlso CInt(Type) = MsoControlType.msoControlPopup Then
                c = New CommandBarPopup(mBars, Me)
            Else
                c = New CommandBarButton(mBars, Me)
            End If
            mItems.Insert(If(Given(Before), CInt(Before) - 1, mItems.Count), c)
            mBars.Changed()
            Return c
        End Function

        Public ReadOnly Property Item(Index As Object) As CommandBarControl
            Get
                Return Pick(mItems, Index, Function(c) c.Caption)
            End Get
        End Property

        Friend Sub Remove(c As CommandBarControl)
            mItems.Remove(c)
            mBars.Changed()
        End Sub

        ' Puts the controls into a menu, with a separator before each group.
        Friend Sub Fill(items As ToolStripItemCollection)
            For Each c In mItems
                If c.BeginGroup AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator)
                items.Add(c.MenuItem())
            Next
        End Sub
    End Class

    Public Class CommandBarControl
        Protected ReadOnly Bars As CommandBars
        Private ReadOnly mOwner As CommandBarControls
        Private mCaption As String = ""
        Private mBeginGroup As Boolean

        Friend Sub New(bars As CommandBars, owner As CommandBarControls)
            Me.Bars = bars
            mOwner = owner
        End Sub

        Public Property Caption As String
            Get
                Return mCaption
            End Get
            Set(value As String)
                mCaption = value
                Bars.Changed()
            End Set
        End Property

        Public Property BeginGroup As Boolean
            Get
                Return mBeginGroup
            End Get
            Set(value As Boolean)
                mBeginGroup = value
                Bars.Changed()
            End Set
        End Property

        Public Property Tag As String

        Public Sub Delete()
            mOwner.Remove(Me)
        End Sub

        Friend Overridable Function MenuItem() As ToolStripMenuItem
            Return New ToolStripMenuItem(mCaption)
        End Function
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Private mState As MsoButtonState

        Public Event Click(Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

        Friend Sub New(bars As CommandBars, owner As CommandBarControls)
            MyBase.New(bars, owner)
        End Sub

        ' The face is an icon number of Office; there are no icons here.
        Public Property FaceId As Integer
        Public Property Style As MsoButtonStyle

        Public Property State As MsoButtonState
            Get
                Return mState
            End Get
            Set(value As MsoButtonState)
                mState = value
                Bars.Changed()
            End Set
        End Property

        Friend Overrides Function MenuItem() As ToolStripMenuItem
            Dim item = MyBase.MenuItem()
            item.Checked = mState = MsoButtonState.msoButtonDown
            AddHandler item.Click, Sub()
                                       Dim cancel As Boolean
                                       RaiseEvent Click(Me, cancel)
                                   End Sub
            Return item
        End Function
    End Class

    Public Class CommandBarPopup
        Inherits CommandBarControl

        Friend Sub New(bars As CommandBars, owner As CommandBarControls)
            MyBase.New(bars, owner)
            Controls = New CommandBarControls(bars)
        End Sub

        Public ReadOnly Property Controls As CommandBarControls

        Friend Overrides Function MenuItem() As ToolStripMenuItem
            Dim item = MyBase.MenuItem()
            Controls.Fill(item.DropDownItems)
            Return item
        End Function
    End Class

End Namespace

' Lookups shared by the Office and Excel stand-ins.
Friend Module StandInLookup

    ' True when an optional argument was passed (not omitted, not Type.Missing).
    Friend Function Given(arg As Object) As Boolean
        Return arg IsNot Nothing AndAlso Not TypeOf arg Is Reflection.Missing
    End Function

    ' Finds an item of an Office collection by its 1-based position or by its name, as Office
    ' does; an unknown index raises the error Office raises (DISP_E_BADINDEX).
    Friend Function Pick(Of T)(items As List(Of T), index As Object, name As Func(Of T, String)) As T
        If TypeOf index Is String Then
            For Each it In items
                If String.Equals(name(it), CStr(index), StringComparison.OrdinalIgnoreCase) Then Return it
            Next
        ElseIf CInt(index) >= 1 AndAlso CInt(index) <= items.Count Then
            Return items(CInt(index) - 1)
        End If
        Throw New COMException("Invalid index.", &H8002000B)
    End Function

End Module
