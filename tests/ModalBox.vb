''' <summary>
''' For the VB tests: a window's modal boxes.
''' </summary>
Public Module ModalBox
    ''' <summary>
    ''' Clicks the button and closes the modal box it shows; returns the box's caption, or Nothing.
    ''' </summary>
    Public Function ClickAndCloseBox(ByVal button As Button) As String
        Dim caption As String = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                   If box IsNot Nothing Then
                                       caption = box.Text
                                       box.Close()
                                   End If
                               End Sub
        timer.Start()
        button.PerformClick()
        timer.Dispose()
        Return caption
    End Function
End Module
