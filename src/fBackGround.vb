' Declares the fBackGround form class, which adds no members or handlers of its own.
Option Compare Text
Public Class fBackGround

End Class
