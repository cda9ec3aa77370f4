Public Class frmDialog

  '-----------------------------------------------------------------------------------------------------------------------
  'NAME: SetDisplayParameters
  'PURPOSE: Prepare a question with one button per caption, centered over the calling window
  'NOTES: The caller shows the form with ShowDialog; a click sets DialogResult to the button's return value and
  '       closes the form
  'INPUT / OUTPUT:
  '       ButtonCaptions = Caption of each button, left to right
  '       ReturnValues = DialogResult returned by each button
  '       FormLocation, FormSize = Location and size of the calling window
  '       Message = Question to show
  '-----------------------------------------------------------------------------------------------------------------------
  Friend Sub SetDisplayParameters(ByVal ButtonCaptions() As String, _
      ByVal ReturnValues() As DialogResult, _
      ByVal FormLocation As Point, _
      ByVal FormSize As Size, _
      ByVal Message As String)

    lblMessage.Text = Message

    'Replace the buttons of an earlier question
    While pnlButtons.Controls.Count > 0
      pnlButtons.Controls(0).Dispose()
    End While
    For i As Integer = 0 To ButtonCaptions.Length - 1
      Dim btn As New Button
      btn.Text = ButtonCaptions(i)
      btn.DialogResult = ReturnValues(i)
      btn.Size = New Size(100, 30)
      pnlButtons.Controls.Add(btn)
    Next

    Me.Location = New Point(FormLocation.X + (FormSize.Width - Me.Width) \ 2, _
      FormLocation.Y + (FormSize.Height - Me.Height) \ 2)

  End Sub

End Class
