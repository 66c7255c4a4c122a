' Stand-in for ComponentOne's C1SizerLight, which no registry serves. AP105 turns its automatic
' resizing off (SetAutoResize(Me, False)), so this stand-in resizes nothing.
Namespace C1.Win.C1Sizer
    Public Class C1SizerLight
        Inherits Component
        Implements ISupportInitialize

        Public Property Enabled As Boolean
        Public Property ResizeFonts As Boolean

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub SetAutoResize(ByVal form As Form, ByVal value As Boolean)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
