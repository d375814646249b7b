' Stand-in for the docking tab control of the ComponentOne command library
' (C1.Win.C1Command.C1DockingTab / C1DockingTabPage), written from its callers in src/ (fDataA adds one
' page per category in code and follows SelectedIndex / SelectedIndexChanged; fGraphCP lays its pages
' out in the designer and sets SelectedTab), on top of a Windows Forms tab control. Each tab caption is
' drawn in the page's TabForeColor (TabForeColorSelected for the selected one). TabSizeMode
' FillToRight stretches the tabs across; the other look settings are accepted.
Namespace C1.Win.C1Command

    Public Class C1DockingTab
        Inherits TabControl
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly mPages As C1DockingTabPageCollection
        Private mTabSizeMode As TabSizeModeEnum

        Public Sub New()
            mPages = New C1DockingTabPageCollection(Me)
            DrawMode = TabDrawMode.OwnerDrawFixed
        End Sub

        Public Property TabStyle As TabStyleEnum
        Public Property TabsCanFocus As Boolean
        Public Property TabsSpacing As Integer
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle

        Public Property TabSizeMode As TabSizeModeEnum
            Get
                Return mTabSizeMode
            End Get
            Set(value As TabSizeModeEnum)
                mTabSizeMode = value
                SizeMode = If(value = TabSizeModeEnum.FillToRight, System.Windows.Forms.TabSizeMode.FillToRight, System.Windows.Forms.TabSizeMode.Normal)
            End Set
        End Property

        Public Shadows ReadOnly Property TabPages As C1DockingTabPageCollection
            Get
                Return mPages
            End Get
        End Property

        Friend ReadOnly Property BasePages As TabPageCollection
            Get
                Return MyBase.TabPages
            End Get
        End Property

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            Dim Page As TabPage = MyBase.TabPages(e.Index)
            Dim C As Color = ForeColor
            If TypeOf Page Is C1DockingTabPage Then
                With DirectCast(Page, C1DockingTabPage)
                    Dim PageC As Color = If(e.Index = SelectedIndex, .TabForeColorSelected, .TabForeColor)
                    If Not PageC.IsEmpty Then C = PageC
                End With
            End If
            TextRenderer.DrawText(e.Graphics, Page.Text, Font, e.Bounds, C,
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
            MyBase.OnDrawItem(e)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1DockingTabPage
        Inherits TabPage

        Public Property TabForeColor As Color
        Public Property TabForeColorSelected As Color
    End Class

    ''' <summary>The pages of a docking tab, typed as docking tab pages.</summary>
    Public Class C1DockingTabPageCollection
        Private ReadOnly Owner As C1DockingTab

        Friend Sub New(Owner As C1DockingTab)
            Me.Owner = Owner
        End Sub

        Public Sub Add(Page As C1DockingTabPage)
            Owner.BasePages.Add(Page)
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As C1DockingTabPage
            Get
                Return DirectCast(Owner.BasePages(Index), C1DockingTabPage)
            End Get
        End Property
    End Class

    Public Enum TabSizeModeEnum
        FitToText
        FillToRight
    End Enum

    Public Enum TabStyleEnum
        Office2007
        Office2010
    End Enum

    Public Enum VisualStyle
        Custom
        Office2010Blue
    End Enum

End Namespace
