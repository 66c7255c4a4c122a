' Stand-in for ComponentOne's C1DockingTab and C1DockingTabPage, which no registry serves: a plain
' tab control. Only the members that AP105 calls are here; the look properties are kept as set.
Namespace C1.Win.C1Command
    Public Enum TabStyleEnum
        [Default] = 0
        VS2010 = 1
    End Enum

    Public Enum VisualStyle
        Custom = 0
        Office2010Black = 1
    End Enum

    Public Class C1DockingTab
        Inherits TabControl
        Implements ISupportInitialize

        Public Property TabsSpacing As Integer
        Public Property TabStyle As TabStyleEnum
        Public Property VisualStyleBase As VisualStyle

        ''' <summary>The pages as C1DockingTabPage, so that a page can be hidden.</summary>
        Public Shadows ReadOnly Property TabPages As List(Of C1DockingTabPage)
            Get
                Return MyBase.TabPages.Cast(Of C1DockingTabPage).ToList()
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1DockingTabPage
        Inherits TabPage

        Public Property CaptionText As String

        ''' <summary>False takes the page's tab off its tab control.</summary>
        Public WriteOnly Property TabVisible As Boolean
            Set(ByVal value As Boolean)
                If Not value AndAlso Parent IsNot Nothing Then Parent.Controls.Remove(Me)
            End Set
        End Property
    End Class
End Namespace
