''' <summary>
''' Asks for one value (the database password): the caller sets Text and Label1, shows it modally
''' and reads TextBox1.
''' </summary>
Public Class frmPrompt
End Class
