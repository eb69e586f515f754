''' <summary>
''' Answers the next modal window, a message box or a dialog, as a user would: a timer that ticks
''' inside its modal loop finds it, notes its title (a message box's text) in Seen and hands it to
''' the answer.
''' </summary>
Public Module Modal

    Public Seen As New List(Of String)

    Public Sub Answer(answer As Action(Of Form))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.Modal Then
                        timer.Dispose()
                        ' A message box's text is not one of its controls: Mono keeps it in a field.
                        Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        Seen.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                        answer(f)
                        Return
                    End If
                Next
            End Sub
        timer.Start()
    End Sub

    ''' <summary>Types a path into a file dialog's name box and clicks its button.</summary>
    Public Sub Choose(dialog As Form, filePath As String, button As String)
        For Each c As Control In dialog.Controls
            If TypeOf c Is ComboBox AndAlso DirectCast(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = filePath
        Next
        Click(dialog, button)
    End Sub

    ''' <summary>Clicks the button that shows this text, mnemonic aside.</summary>
    Public Sub Click(window As Control, text As String)
        For Each c As Control In window.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then
                DirectCast(c, Button).PerformClick()
                Return
            End If
            Click(c, text)
        Next
    End Sub

End Module
