' The output box under the editor.
Public Class SimpleRTB
    Inherits RichTextBox
End Class
