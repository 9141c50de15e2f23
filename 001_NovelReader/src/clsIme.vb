''' <summary>
''' Input-method switching: SetIme opens the input method (Chinese input) on every text box and
''' combo box of a form or control, so it is switched on whenever one of them takes the focus.
''' </summary>
Public Class clsIme
    Public Shared Sub SetIme(ByVal container As Control)
        For Each ctl As Control In container.Controls
            If TypeOf ctl Is TextBoxBase OrElse TypeOf ctl Is ComboBox Then
                ctl.ImeMode = ImeMode.On
            End If
            SetIme(ctl)
        Next
    End Sub
End Class
