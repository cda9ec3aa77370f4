Public Class frmMessage

  '-----------------------------------------------------------------------------------------------------------------------
  'NAME: SetDisplayParameters
  'PURPOSE: Show a "please wait" message over the calling window without waiting for the user
  'INPUT / OUTPUT:
  '       Message = Message to show
  '       FormLocation, FormSize = Location and size of the calling window
  '-----------------------------------------------------------------------------------------------------------------------
  Friend Sub SetDisplayParameters(ByVal Message As String, ByVal FormLocation As Point, ByVal FormSize As Size)

    lblMessage.Text = Message
    Me.Location = New Point(FormLocation.X + (FormSize.Width - Me.Width) \ 2, _
      FormLocation.Y + (FormSize.Height - Me.Height) \ 2)
    Me.Show()
    Application.DoEvents()  'Paint now:  the caller blocks while it works

  End Sub

End Class
