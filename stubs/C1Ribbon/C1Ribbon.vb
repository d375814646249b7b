' Stand-in for the ribbon family's containers (C1.Win.C1Ribbon): the ribbon bar, the ribbon form
' and the status bar, written from the program's callers. The ribbon is a plain tab control docked
' at the top (one page per ribbon tab, its groups side by side); the status bar is a plain status
' strip docked at the bottom with the left pane items, a spring, then the right pane items.
Imports System.ComponentModel

Namespace C1.Win.C1Ribbon

    ''' <summary>A form with a settable background colour.</summary>
    Public Class C1RibbonForm
        Inherits Form

        Public Property BackgroundColor As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property

        ''' <summary>Windows gives a maximised form the screen's size before Load, and fMain_Load sizes
        ''' fBackGround, and through it every child, from it; under Mono the size comes later, from the
        ''' window manager, or never without one. The form takes the screen's working area first.</summary>
        Protected Overrides Sub OnLoad(e As EventArgs)
            If WindowState = FormWindowState.Maximized Then Bounds = Screen.FromControl(Me).WorkingArea
            MyBase.OnLoad(e)
        End Sub
    End Class

    ''' <summary>Tooltip look of the ribbon (accepted, not used).</summary>
    Public Class RibbonToolTipSettings
        Public Property AutomaticDelay As Integer = 500
        Public Property BorderColor As Color
        Public Property Font As Font
        Public Property ForeColor As Color
    End Class

    ''' <summary>The ribbon bar: docks at the top and shows its tabs.</summary>
    Public Class C1Ribbon
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly Pages As New TabControl With {.Dock = DockStyle.Fill}

        Public ReadOnly Property Tabs As RibbonCollection(Of RibbonTab)
        Public ReadOnly Property ToolTipSettings As New RibbonToolTipSettings
        Public Property AllowMinimize As Boolean = True
        Public Property ApplicationMenuHolder As RibbonApplicationMenu
        Public Property ConfigToolBarHolder As RibbonConfigToolBar
        Public Property QatHolder As RibbonQat

        Public Sub New()
            Tabs = New RibbonCollection(Of RibbonTab)(AddressOf FillTabs)
            Dock = DockStyle.Top
            Height = 126
            Font = Control.DefaultFont
            Controls.Add(Pages)
        End Sub

        Private Sub FillTabs()
            Pages.TabPages.Clear()
            For Each T As RibbonTab In Tabs
                Pages.TabPages.Add(T.Page)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The status bar: docks at the bottom; left pane items, then right pane items at the right end.</summary>
    Public Class C1StatusBar
        Inherits StatusStrip
        Implements ISupportInitialize

        Public ReadOnly Property LeftPaneItems As RibbonCollection(Of RibbonItem)
        Public ReadOnly Property RightPaneItems As RibbonCollection(Of RibbonItem)

        Public Sub New()
            LeftPaneItems = New RibbonCollection(Of RibbonItem)(AddressOf FillPanes)
            RightPaneItems = New RibbonCollection(Of RibbonItem)(AddressOf FillPanes)
            ShowItemToolTips = True
        End Sub

        Private Sub FillPanes()
            Items.Clear()
            For Each I As RibbonItem In LeftPaneItems
                Items.Add(I.CreateView(False))
            Next
            Items.Add(New ToolStripStatusLabel With {.Spring = True})
            For Each I As RibbonItem In RightPaneItems
                Items.Add(I.CreateView(False))
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
