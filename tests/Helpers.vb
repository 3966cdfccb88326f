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

	''' <summary>Runs action, closes the modal dialog that it opens, and returns the dialog's title, with a message box's text.</summary>
	Function CloseDialog(ByVal action As Action) As String
		Dim seen As String = Nothing
		Using t As New Timer With {.Interval = 300}
			AddHandler t.Tick, Sub()
				For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
					If f.Modal Then
						Dim text As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Hidden)
						seen = f.Text & If(text Is Nothing, "", ": " & CStr(text.GetValue(f)))
						f.Close()
					End If
				Next
			End Sub
			t.Start()
			action()
		End Using
		CloseDialog = seen
	End Function
End Module
