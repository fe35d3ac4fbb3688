''' <summary>
''' "Set remote serials" dialog. Its only caller (frmMain SetRemoteSerialsToolStripMenuItem_Click)
''' is wired to no menu item, and nothing in the program says what it edits, so it is an empty
''' form with its title.
''' </summary>
Public Class dlgSerial

End Class
