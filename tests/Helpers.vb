<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
''' <summary>What the tests share: a shown Form1, Windows Forms' own event methods, and dialogs closed.</summary>
Friend Module Helpers
	Private Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

	''' <summary>A new Form1, shown as the program shows it.</summary>
	Function ShownForm() As Form1
		ShownForm = New Form1
		ShownForm.Show()
		Application.DoEvents()
	End Function

	''' <summary>Calls the protected method through which Windows Forms raises an event, such as OnActivated.</summary>
	Sub Raise(ByVal target As Control, ByVal declaringType As Type, ByVal name As String, ByVal e As EventArgs)
		declaringType.GetMethod(name, Hidden).Invoke(target, {e})
	End Sub

	''' <summary>Runs action, closes the modal dialog that it opens, and returns the dialog's type and title, with a message box's text.</summary>
	Function CloseDialog(ByVal action As Action) As String
		Dim seen As String = Nothing
		Using t As New Timer With {.Interval = 300}
			AddHandler t.Tick, Sub()
				For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
					If f.Modal Then
						Dim text As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Hidden)
						seen = f.GetType().Name & ": " & f.Text & If(text Is Nothing, "", ": " & CStr(text.GetValue(f)))
						f.Close()
					End If
				Next
			End Sub
			t.Start()
			action()
		End Using
		CloseDialog = seen
	End Function

	''' <summary>A DXF drawing 400 wide and 200 high: two lines, on layers Walls and Doors.</summary>
	Function DrawingFile(ByVal measurement As Integer) As String
		DrawingFile = IO.Path.GetTempFileName() & ".dxf"
		IO.File.WriteAllLines(DrawingFile, {"0", "SECTION", "2", "HEADER", "9", "$MEASUREMENT", "70", CStr(measurement), "0", "ENDSEC", "0", "SECTION", "2", "ENTITIES", "0", "LINE", "8", "Walls", "10", "0", "20", "0", "30", "0", "11", "400", "21", "200", "31", "0", "0", "LINE", "8", "Doors", "10", "0", "20", "200", "11", "400", "21", "0", "0", "ENDSEC", "0", "EOF"})
	End Function

	Function PictureFile() As String
		PictureFile = IO.Path.GetTempFileName() & ".png"
		Using b As New Bitmap(40, 20)
			b.Save(PictureFile, Imaging.ImageFormat.Png)
		End Using
	End Function

	''' <summary>The PDFs that the default printer, cups-pdf, has written for this user, once its queue is empty.</summary>
	Function PrintedPages() As Integer
		For i As Integer = 1 To 60
			If Process.Start(New ProcessStartInfo("lpstat", "-o") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd() = "" Then Exit For
			Threading.Thread.Sleep(500)
		Next
		Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
		PrintedPages = If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder, "*.pdf").Length, 0)
	End Function
End Module
