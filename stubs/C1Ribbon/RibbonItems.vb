' Stand-in for the ribbon items of the ribbon family (C1.Win.C1Ribbon): buttons, menus, split
' buttons, separators, labels, progress bars, groups and tabs, written from the program's callers.
' Each item keeps its settings and shows itself through a plain Windows Forms tool strip item
' (a button or drop-down in a ribbon group, a menu item in a drop-down, a status item in the
' status bar); clicking that raises the item's Click event with the item as sender.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace C1.Win.C1Ribbon

    ''' <summary>The items of a tab, group, menu or status pane; every change re-shows the owner.</summary>
    Public Class RibbonCollection(Of T As RibbonItem)
        Inherits Collection(Of T)
        Private ReadOnly Changed As Action

        Friend Sub New(ByVal changed As Action)
            Me.Changed = changed
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item) : Changed()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            MyBase.SetItem(index, item) : Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index) : Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems() : Changed()
        End Sub
    End Class

    ''' <summary>Any ribbon element. Its view is made when its owner is shown and follows later changes.</summary>
    <ToolboxItem(False)>
    Public Class RibbonItem
        Inherits Component

        Private _Text As String = ""
        Private _ToolTip As String = ""
        Private _Enabled As Boolean = True
        Private _Visible As Boolean = True
        Private _SmallImage As Image
        Private _LargeImage As Image
        ''' <summary>The tool strip item that shows this item now (Nothing until its owner shows it).</summary>
        Friend View As ToolStripItem
        Friend InMenu As Boolean

        Public Event Click As EventHandler

        Public Property Name As String = ""
        Public Property Tag As Object

        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(ByVal value As String)
                _Text = If(value, "") : Refresh()
            End Set
        End Property

        ''' <summary>Tooltip text; "&lt;br&gt;" breaks a line.</summary>
        Public Property ToolTip As String
            Get
                Return _ToolTip
            End Get
            Set(ByVal value As String)
                _ToolTip = If(value, "") : Refresh()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(ByVal value As Boolean)
                _Enabled = value : Refresh()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(ByVal value As Boolean)
                _Visible = value : Refresh()
            End Set
        End Property

        Public Property SmallImage As Image
            Get
                Return _SmallImage
            End Get
            Set(ByVal value As Image)
                _SmallImage = value : Refresh()
            End Set
        End Property

        Public Property LargeImage As Image
            Get
                Return _LargeImage
            End Get
            Set(ByVal value As Image)
                _LargeImage = value : Refresh()
            End Set
        End Property

        Protected Overridable Sub OnClick(ByVal e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub

        Private Sub ViewClick(ByVal sender As Object, ByVal e As EventArgs)
            OnClick(EventArgs.Empty)
        End Sub

        ''' <summary>Makes the view of this item for a ribbon group / status pane or for a drop-down menu.</summary>
        Friend Function CreateView(ByVal inMenu As Boolean) As ToolStripItem
            Me.InMenu = inMenu
            View = MakeView(inMenu)
            If Not inMenu Then
                View.TextImageRelation = TextImageRelation.ImageAboveText
                View.ImageScaling = ToolStripItemImageScaling.None
            End If
            Refresh()
            FillView()
            Return View
        End Function

        ''' <summary>A button by default; the click of the view raises Click.</summary>
        Friend Overridable Function MakeView(ByVal inMenu As Boolean) As ToolStripItem
            Dim V As ToolStripItem
            If inMenu Then V = New ToolStripMenuItem Else V = New ToolStripButton
            AddHandler V.Click, AddressOf ViewClick
            Return V
        End Function

        Friend Sub HookClick(ByVal V As ToolStripSplitButton)
            AddHandler V.ButtonClick, AddressOf ViewClick
        End Sub

        Friend Sub HookClick(ByVal V As ToolStripItem)
            AddHandler V.Click, AddressOf ViewClick
        End Sub

        ''' <summary>Shows sub-items (menus).</summary>
        Friend Overridable Sub FillView()
        End Sub

        ''' <summary>Puts the current settings on the view.</summary>
        Friend Overridable Sub Refresh()
            If View Is Nothing Then Return
            View.Text = If(InMenu OrElse TypeOf View Is ToolStripLabel, _Text, TwoLines(_Text))
            View.Enabled = _Enabled
            View.Visible = _Visible
            View.ToolTipText = _ToolTip.Replace("<br>" & vbCrLf, vbLf).Replace("<br>", vbLf)
            View.Image = If(InMenu, If(_SmallImage, _LargeImage), If(_LargeImage, _SmallImage))
        End Sub

        ''' <summary>A caption under a large button breaks at the space nearest its middle.</summary>
        Private Shared Function TwoLines(ByVal s As String) As String
            Dim Best As Integer = -1
            For I As Integer = 0 To s.Length - 1
                If s(I) = " "c AndAlso (Best < 0 OrElse Math.Abs(2 * I - s.Length) < Math.Abs(2 * Best - s.Length)) Then Best = I
            Next
            If Best <= 0 Then Return s
            Return s.Substring(0, Best) & vbLf & s.Substring(Best + 1)
        End Function
    End Class

    Public Class RibbonButton
        Inherits RibbonItem

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String, ByVal smallImage As Image)
            Me.Text = text
            Me.SmallImage = smallImage
        End Sub
    End Class

    ''' <summary>A drop-down of items: a drop-down button in a group, a sub-menu in a menu.</summary>
    Public Class RibbonMenu
        Inherits RibbonItem

        Public ReadOnly Property Items As RibbonCollection(Of RibbonItem)

        Public Sub New()
            Items = New RibbonCollection(Of RibbonItem)(AddressOf FillView)
        End Sub

        Friend Overrides Function MakeView(ByVal inMenu As Boolean) As ToolStripItem
            If inMenu Then Return New ToolStripMenuItem
            Return New ToolStripDropDownButton
        End Function

        Friend Overrides Sub FillView()
            Dim D As ToolStripDropDownItem = TryCast(View, ToolStripDropDownItem)
            If D Is Nothing Then Return
            D.DropDownItems.Clear()
            For Each I As RibbonItem In Items
                D.DropDownItems.Add(I.CreateView(True))
            Next
            D.DropDown.ShowItemToolTips = True
        End Sub
    End Class

    ''' <summary>A button with a drop-down: its button part raises Click, its arrow opens the items.</summary>
    Public Class RibbonSplitButton
        Inherits RibbonMenu

        Friend Overrides Function MakeView(ByVal inMenu As Boolean) As ToolStripItem
            If inMenu Then
                Dim M As New ToolStripMenuItem
                HookClick(M)
                Return M
            End If
            Dim V As New ToolStripSplitButton
            HookClick(V)
            Return V
        End Function
    End Class

    Public Class RibbonSeparator
        Inherits RibbonItem

        Friend Overrides Function MakeView(ByVal inMenu As Boolean) As ToolStripItem
            Return New ToolStripSeparator
        End Function
    End Class

    Public Class RibbonLabel
        Inherits RibbonItem

        Friend Overrides Function MakeView(ByVal inMenu As Boolean) As ToolStripItem
            Return New ToolStripStatusLabel
        End Function

        Friend Overrides Sub Refresh()
            MyBase.Refresh()
            If View IsNot Nothing Then
                View.TextImageRelation = TextImageRelation.ImageBeforeText
                View.ImageScaling = ToolStripItemImageScaling.SizeToFit
            End If
        End Sub
    End Class

    Public Class RibbonProgressBar
        Inherits RibbonItem

        Private _Maximum As Integer = 100
        Private _Value As Integer
        Private _Width As Integer = 100

        Public Property [Step] As Integer = 10

        Public Property Maximum As Integer
            Get
                Return _Maximum
            End Get
            Set(ByVal value As Integer)
                _Maximum = value : Refresh()
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return _Value
            End Get
            Set(ByVal value As Integer)
                If value = _Value Then Return
                _Value = value : Refresh()
                ' Paint now: the callers advance it inside long loops on the UI thread.
                Dim P As ToolStripProgressBar = TryCast(View, ToolStripProgressBar)
                If P IsNot Nothing AndAlso P.ProgressBar.IsHandleCreated Then P.ProgressBar.Update()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _Width
            End Get
            Set(ByVal value As Integer)
                _Width = value : Refresh()
            End Set
        End Property

        Friend Overrides Function MakeView(ByVal inMenu As Boolean) As ToolStripItem
            Return New ToolStripProgressBar With {.AutoSize = False}
        End Function

        Friend Overrides Sub Refresh()
            Dim P As ToolStripProgressBar = TryCast(View, ToolStripProgressBar)
            If P Is Nothing Then Return
            P.Visible = Visible
            P.Width = Math.Max(0, _Width)
            P.Maximum = Math.Max(0, _Maximum)
            P.Value = Math.Min(Math.Max(0, _Value), P.Maximum)
        End Sub
    End Class

    ''' <summary>One group of a tab: its items on a tool strip with the group name below.</summary>
    Public Class RibbonGroup
        Inherits RibbonItem

        Friend ReadOnly Box As New Panel With {.Height = 92, .Margin = New Padding(2), .BorderStyle = BorderStyle.FixedSingle}
        Private ReadOnly Strip As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.None, .AutoSize = True,
            .CanOverflow = False, .ShowItemToolTips = True, .Location = New Point(0, 0), .MinimumSize = New Size(0, 70)}
        Private ReadOnly Caption As New Label With {.Dock = DockStyle.Bottom, .Height = 17, .TextAlign = ContentAlignment.MiddleCenter}

        Public ReadOnly Property Items As RibbonCollection(Of RibbonItem)

        Public Sub New()
            Items = New RibbonCollection(Of RibbonItem)(AddressOf FillView)
            Strip.Font = Control.DefaultFont
            Box.Controls.Add(Strip)
            Box.Controls.Add(Caption)
            AddHandler Strip.SizeChanged, AddressOf FitBox
        End Sub

        Private Sub FitBox(ByVal sender As Object, ByVal e As EventArgs)
            Box.Width = Math.Max(Strip.Width, Caption.PreferredWidth) + 4
        End Sub

        Friend Overrides Sub FillView()
            Strip.Items.Clear()
            For Each I As RibbonItem In Items
                Strip.Items.Add(I.CreateView(False))
            Next
            FitBox(Nothing, Nothing)
        End Sub

        Friend Overrides Sub Refresh()
            Caption.Text = Text
            Box.Enabled = Enabled
            Box.Visible = Visible
            FitBox(Nothing, Nothing)
        End Sub
    End Class

    ''' <summary>One tab of the ribbon: a tab page holding its groups side by side.</summary>
    Public Class RibbonTab
        Inherits RibbonItem

        Friend ReadOnly Page As New TabPage
        Private ReadOnly Flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False}

        Public ReadOnly Property Groups As RibbonCollection(Of RibbonGroup)

        Public Sub New()
            Groups = New RibbonCollection(Of RibbonGroup)(AddressOf FillView)
            Page.Controls.Add(Flow)
        End Sub

        Friend Overrides Sub FillView()
            Flow.Controls.Clear()
            For Each G As RibbonGroup In Groups
                Flow.Controls.Add(G.Box)
            Next
        End Sub

        Friend Overrides Sub Refresh()
            Page.Text = Text
        End Sub
    End Class

    ''' <summary>Held by the ribbon; the program only names it and reads its image.</summary>
    Public Class RibbonApplicationMenu
        Inherits RibbonItem
    End Class

    Public Class RibbonConfigToolBar
        Inherits RibbonItem
    End Class

    Public Class RibbonQat
        Inherits RibbonItem
    End Class

End Namespace
