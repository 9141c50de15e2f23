''' <summary>
''' The readers' text box: a RichTextBox whose painting error under Mono is let pass. Mono's text box,
''' focused with a selection (the restored reading position, or one the reader made), throws while it
''' repaints in the middle of taking a new text (Document.Draw, IndexOutOfRange); the new text then
''' never arrives and the box stays blank. Here that paint is skipped, the text arrives, and the next
''' paint shows it.
''' </summary>
Public Class ReaderBox
    Inherits RichTextBox

    Protected Overrides Sub WndProc(ByRef m As Message)
        Try
            MyBase.WndProc(m)
        Catch ex As IndexOutOfRangeException When m.Msg = 15 ' WM_PAINT
        End Try
    End Sub
End Class
