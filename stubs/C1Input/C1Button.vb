' Stand-in for the button of the ComponentOne input library (C1.Win.C1Input.C1Button), written from
' its callers in src/: a plain Windows Forms button; the style the designer files set is accepted.
Namespace C1.Win.C1Input

    Public Class C1Button
        Inherits Button

        Public Property VisualStyleBaseStyle As VisualStyle
    End Class

End Namespace
