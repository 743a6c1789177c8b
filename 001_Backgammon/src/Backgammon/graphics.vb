Namespace Backgammon
''' <summary>
''' Empty; inside this namespace, references to Graphics resolve here before any imported type.
''' </summary>
Public Class graphics

End Class
End Namespace
