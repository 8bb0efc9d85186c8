Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label_PriretroFLEX As Label
    Friend WithEvents cmdPriretroFlex As Button
    Friend WithEvents TextBox_PriretroFlex As TextBox
End Class
