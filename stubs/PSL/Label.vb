' Stand-in for the Label that PSL puts on the layout (Add Text, Open), compiled into PSL: with the
' GDI text rendering that the application sets, Mono sizes an AutoSize label with a border to the
' bare text height, so the border leaves no room and the text is not drawn. GDI+ text rendering
' sizes it with room for the border, as Windows does.
Public Class Label
    Inherits System.Windows.Forms.Label

    Public Sub New()
        UseCompatibleTextRendering = True
    End Sub
End Class
