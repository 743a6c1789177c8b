Namespace Backgammon
Partial Class BackGammon
    Inherits System.Windows.Forms.Form

End Class
End Namespace
