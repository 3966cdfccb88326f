' Stand-in for the CAD viewer ActiveX control (AxCADViewLib.AxCADViewX), which can't be had: a plain
' UserControl, not a CAD renderer. It shows the lines of a DXF drawing or a picture, zooms, turns,
' prints and saves them, and keeps its settings in an INI file. It has the members that Form1 calls,
' and LoadFile, which its open dialog calls.
Namespace AxCADViewLib
	Public Class ICADViewXEvents_OnMouseMoveEvent
		Public x As Integer
		Public y As Integer
	End Class

	Public Class ICADViewXEvents_OnProgressEvent
		Public percentDone As Integer
	End Class

	Public Class AxCADViewX
		Inherits UserControl
		Implements System.ComponentModel.ISupportInitialize

		Public Event OnBeforeLoad As EventHandler
		Public Event OnAfterLoad As EventHandler
		Public Shadows Event OnMouseMove(ByVal sender As Object, ByVal e As ICADViewXEvents_OnMouseMoveEvent)
		Public Event OnProgress(ByVal sender As Object, ByVal e As ICADViewXEvents_OnProgressEvent)

		''' <summary>Kept for the designer; the stand-in has no ActiveX state.</summary>
		Public OcxState As AxHost.State
		Public ReadOnly CtlProductName As String = "CAD viewer stand-in"
		Public ReadOnly CtlProductVersion As String = "1.0"
		Public ReadOnly DXFImage As New CADViewLib.DXFImage
		Private m_FileName As String = ""
		Private picture As Image
		' The view as {scale, x offset, y offset}: a drawing point (X, Y) is at pixel
		' (x offset + X * scale, y offset - Y * scale).
		Private view() As Double = {1, 0, 0}
		Private previousViews As New Stack(Of Double())
		Private toolBar As New ToolStrip
		Private layoutsBar As New ToolStrip With {.Dock = DockStyle.Bottom, .Visible = False}

		Public Sub New()
			BorderStyle = BorderStyle.FixedSingle
			For Each button As CADViewLib.TxToolButton In [Enum].GetValues(GetType(CADViewLib.TxToolButton))
				toolBar.Items.Add(button.ToString().Substring(2), Nothing, Sub() DoToolButtonClick(button))
			Next
			layoutsBar.Items.Add("Model")
			Controls.AddRange({toolBar, layoutsBar})
		End Sub

		Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
		End Sub

		Public ReadOnly Property CADImage() As CADViewLib.DXFImage
			Get
				CADImage = DXFImage
			End Get
		End Property

		Public ReadOnly Property FileName() As String
			Get
				FileName = m_FileName
			End Get
		End Property

		Public ReadOnly Property Empty() As Boolean
			Get
				Empty = m_FileName = ""
			End Get
		End Property

		Public Function IsVectGraphic() As Boolean
			IsVectGraphic = Not Empty AndAlso picture Is Nothing
		End Function

		Public ReadOnly Property Millimetres() As Boolean
			Get
				Millimetres = DXFImage.Measurement <> 0
			End Get
		End Property

		Public ReadOnly Property mmWidth() As Double
			Get
				mmWidth = DXFImage.AbsWidth
			End Get
		End Property

		Public ReadOnly Property mmHeight() As Double
			Get
				mmHeight = DXFImage.AbsHeight
			End Get
		End Property

		Public Property IsWithoutBorder() As Boolean
			Get
				IsWithoutBorder = BorderStyle = BorderStyle.None
			End Get
			Set(ByVal Value As Boolean)
				BorderStyle = If(Value, BorderStyle.None, BorderStyle.FixedSingle)
			End Set
		End Property

		Public Property ToolBarVisible() As Boolean
			Get
				ToolBarVisible = toolBar.Visible
			End Get
			Set(ByVal Value As Boolean)
				toolBar.Visible = Value
			End Set
		End Property

		Public Property LayoutsBarVisible() As Boolean
			Get
				LayoutsBarVisible = layoutsBar.Visible
			End Get
			Set(ByVal Value As Boolean)
				layoutsBar.Visible = Value
			End Set
		End Property

		''' <summary>Loads a DXF drawing, or any other file as a picture, and fits it to the control.</summary>
		Public Sub LoadFile(ByVal FileName As String)
			RaiseEvent OnBeforeLoad(Me, EventArgs.Empty)
			CloseFile()
			If System.IO.Path.GetExtension(FileName).ToLower() = ".dxf" Then
				DXFImage.LoadFromFile(FileName, Sub(n) RaiseEvent OnProgress(Me, New ICADViewXEvents_OnProgressEvent With {.percentDone = n}))
			Else
				picture = Image.FromFile(FileName)
			End If
			m_FileName = FileName
			previousViews.Clear()
			RefreshAfterRotate()
			RaiseEvent OnAfterLoad(Me, EventArgs.Empty)
		End Sub

		Public Sub CloseFile()
			m_FileName = ""
			picture = Nothing
			DXFImage.AssignImage(New CADViewLib.DXFImage)
			Invalidate()
		End Sub

		Public Sub DoToolButtonClick(ByVal Button As CADViewLib.TxToolButton)
			Select Case Button
				Case CADViewLib.TxToolButton.tbOpen
					Using d As New OpenFileDialog
						If d.ShowDialog() = DialogResult.OK Then LoadFile(d.FileName)
					End Using
				Case CADViewLib.TxToolButton.tbSave
					Using d As New SaveFileDialog With {.Filter = "DXF|*.dxf"}
						If d.ShowDialog() = DialogResult.OK Then DXFImage.SaveToFile(d.FileName)
					End Using
				Case CADViewLib.TxToolButton.tbPrintPreview
					Using d As New PrintPreviewDialog With {.Document = NewPrintDocument()}
						d.ShowDialog()
					End Using
				Case CADViewLib.TxToolButton.tbZoomIn
					Zoom(2)
				Case CADViewLib.TxToolButton.tbZoomOut
					Zoom(0.5)
				Case CADViewLib.TxToolButton.tbFit
					previousViews.Push(view)
					RefreshAfterRotate()
				Case CADViewLib.TxToolButton.tbShowOptionsDialog
					ShowOptionsDialog()
			End Select
		End Sub

		''' <summary>Scales the view by Factor about the centre of the control.</summary>
		Private Sub Zoom(ByVal Factor As Double)
			previousViews.Push(view)
			Dim cx As Double = ClientSize.Width / 2, cy As Double = ClientSize.Height / 2
			view = {view(0) * Factor, cx - (cx - view(1)) * Factor, cy - (cy - view(2)) * Factor}
			Invalidate()
		End Sub

		''' <summary>Goes back to the view before the last zoom or fit.</summary>
		Public Sub PrevScale()
			If previousViews.Count > 0 Then view = previousViews.Pop()
			Invalidate()
		End Sub

		''' <summary>Fits the view to the drawing's extents as they stand now, and repaints.</summary>
		Public Sub RefreshAfterRotate()
			view = FitView(ViewArea())
			Invalidate()
		End Sub

		Public Function CADCoords(ByVal X As Integer, ByVal Y As Integer) As CADViewLib.Point3D
			CADCoords = New CADViewLib.Point3D With {.X = (X - view(1)) / view(0), .Y = (view(2) - Y) / view(0)}
		End Function

		''' <summary>The client area less the visible bars.</summary>
		Private Function ViewArea() As Rectangle
			ViewArea = Rectangle.FromLTRB(0, If(toolBar.Visible, toolBar.Bottom, 0), ClientSize.Width, If(layoutsBar.Visible, layoutsBar.Top, ClientSize.Height))
		End Function

		''' <summary>The view that centres the drawing or picture in Area, less a margin, at the largest scale that fits.</summary>
		Private Function FitView(ByVal Area As Rectangle) As Double()
			Area.Inflate(-5, -5)
			Dim r As CADViewLib.Rect3D = DXFImage.Extents
			If picture IsNot Nothing Then r = New CADViewLib.Rect3D With {.Right = picture.Width, .Top = picture.Height}
			Dim s As Double = Math.Min(Area.Width / Math.Max(r.Right - r.Left, 0.000001), Area.Height / Math.Max(r.Top - r.Bottom, 0.000001))
			FitView = {s, Area.X + Area.Width / 2 - (r.Left + r.Right) / 2 * s, Area.Y + Area.Height / 2 + (r.Top + r.Bottom) / 2 * s}
		End Function

		Private Sub Draw(ByVal g As Graphics, ByVal v() As Double)
			If picture IsNot Nothing Then
				g.DrawImage(picture, CSng(v(1)), CSng(v(2) - picture.Height * v(0)), CSng(picture.Width * v(0)), CSng(picture.Height * v(0)))
			End If
			For Each p As Double() In DXFImage.Lines
				g.DrawLine(Pens.Black, CSng(v(1) + p(0) * v(0)), CSng(v(2) - p(1) * v(0)), CSng(v(1) + p(3) * v(0)), CSng(v(2) - p(4) * v(0)))
			Next
		End Sub

		Private Sub AxCADViewX_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
			Draw(e.Graphics, view)
		End Sub

		Private Sub AxCADViewX_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
			RaiseEvent OnMouseMove(Me, New ICADViewXEvents_OnMouseMoveEvent With {.x = e.X, .y = e.Y})
		End Sub

		''' <summary>A document that prints the drawing or picture fitted into the page's margins.</summary>
		Private Function NewPrintDocument() As System.Drawing.Printing.PrintDocument
			Dim doc As New System.Drawing.Printing.PrintDocument
			AddHandler doc.PrintPage, Sub(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Draw(e.Graphics, FitView(e.MarginBounds))
			NewPrintDocument = doc
		End Function

		Public Sub PrintImage()
			NewPrintDocument().Print()
		End Sub

		Private Sub ShowOptionsDialog()
			Using d As New Form With {.Text = "Options", .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(220, 130)}
				Dim boxes() As CheckBox = {New CheckBox With {.Text = "Toolbar", .Checked = ToolBarVisible}, New CheckBox With {.Text = "Layouts bar", .Checked = LayoutsBarVisible}, New CheckBox With {.Text = "Without border", .Checked = IsWithoutBorder}}
				For i As Integer = 0 To 2
					boxes(i).SetBounds(10, 10 + 25 * i, 200, 22)
				Next
				Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(10, 95)}
				Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(95, 95)}
				d.Controls.AddRange(boxes)
				d.Controls.AddRange({ok, cancel})
				d.AcceptButton = ok
				d.CancelButton = cancel
				If d.ShowDialog() = DialogResult.OK Then
					ToolBarVisible = boxes(0).Checked
					LayoutsBarVisible = boxes(1).Checked
					IsWithoutBorder = boxes(2).Checked
				End If
			End Using
		End Sub

		Public Sub ShowLayersDialog()
			MessageBox.Show(String.Join(vbCrLf, DXFImage.Layers), "Layers")
		End Sub

		Public Sub ShowAbout()
			MessageBox.Show(CtlProductName & " " & CtlProductVersion, "About")
		End Sub

		Public Sub SaveToIni(ByVal FileName As String)
			System.IO.File.WriteAllLines(FileName, {"[Settings]", "ToolBarVisible=" & ToolBarVisible, "LayoutsBarVisible=" & LayoutsBarVisible, "IsWithoutBorder=" & IsWithoutBorder})
		End Sub

		''' <summary>Reads the settings back; a missing file or key leaves that setting as it is.</summary>
		Public Sub LoadFromIni(ByVal FileName As String)
			If Not System.IO.File.Exists(FileName) Then Exit Sub
			For Each line As String In System.IO.File.ReadAllLines(FileName)
				Dim pair() As String = line.Split("="c)
				Select Case pair(0).Trim()
					Case "ToolBarVisible"
						ToolBarVisible = CBool(pair(1))
					Case "LayoutsBarVisible"
						LayoutsBarVisible = CBool(pair(1))
					Case "IsWithoutBorder"
						IsWithoutBorder = CBool(pair(1))
				End Select
			Next
		End Sub
	End Class
End Namespace
