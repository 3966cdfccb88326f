' Stand-in for the CAD viewer's type library (CADViewLib), which can't be had: the types and members
' that Form1 and the control stand-in call. DXFImage holds a drawing's lines and layers, and reads
' and writes DXF LINE entities and the $MEASUREMENT header variable, nothing else.
Namespace CADViewLib
	Public Enum TxToolButton
		tbOpen
		tbSave
		tbPrintPreview
		tbZoomIn
		tbZoomOut
		tbFit
		tbShowOptionsDialog
	End Enum

	Public Enum TxAxes
		axZAxes
	End Enum

	Public Enum TxDXFDrawMode
		dmNormal
		dmBlackAndWhite
	End Enum

	Public Class Point3D
		Public X As Double
		Public Y As Double
		Public Z As Double
	End Class

	Public Class Rect2D
		Public Left As Double
		Public Top As Double
		Public Right As Double
		Public Bottom As Double
	End Class

	''' <summary>A drawing's bounding box in drawing units; Top is the largest Y.</summary>
	Public Class Rect3D
		Inherits Rect2D
	End Class

	Public Class DXFImage
		''' <summary>Each line as X1, Y1, Z1, X2, Y2, Z2; LineLayers holds the layer of each.</summary>
		Friend Lines As New List(Of Double())
		Friend LineLayers As New List(Of String)
		''' <summary>The DXF $MEASUREMENT value: 0 inches, 1 millimetres.</summary>
		Friend Measurement As Integer = 1
		Public DrawMode As TxDXFDrawMode = TxDXFDrawMode.dmNormal
		Public NullWidth As Double

		Friend ReadOnly Property Layers() As String()
			Get
				Layers = LineLayers.Distinct().ToArray()
			End Get
		End Property

		Public ReadOnly Property Extents() As Rect3D
			Get
				Extents = New Rect3D
				If Lines.Count = 0 Then Exit Property
				Extents.Left = Lines.Min(Function(p) Math.Min(p(0), p(3)))
				Extents.Right = Lines.Max(Function(p) Math.Max(p(0), p(3)))
				Extents.Bottom = Lines.Min(Function(p) Math.Min(p(1), p(4)))
				Extents.Top = Lines.Max(Function(p) Math.Max(p(1), p(4)))
			End Get
		End Property

		''' <summary>The width of the extents, -1 when there are no lines.</summary>
		Public ReadOnly Property AbsWidth() As Double
			Get
				Dim r As Rect3D = Extents
				AbsWidth = If(Lines.Count = 0, -1, r.Right - r.Left)
			End Get
		End Property

		Public ReadOnly Property AbsHeight() As Double
			Get
				Dim r As Rect3D = Extents
				AbsHeight = If(Lines.Count = 0, -1, r.Top - r.Bottom)
			End Get
		End Property

		Public Sub AssignImage(ByVal Source As DXFImage)
			Lines = Source.Lines.Select(Function(p) CType(p.Clone(), Double())).ToList()
			LineLayers = New List(Of String)(Source.LineLayers)
			Measurement = Source.Measurement
		End Sub

		''' <summary>Turns every line about the Z axis through the centre of the extents.</summary>
		Public Sub Rotate(ByVal Axis As TxAxes, ByVal Angle As Double)
			Dim r As Rect3D = Extents, a As Double = Angle * Math.PI / 180
			Dim cx As Double = (r.Left + r.Right) / 2, cy As Double = (r.Top + r.Bottom) / 2
			For Each p As Double() In Lines
				For i As Integer = 0 To 3 Step 3
					Dim x As Double = p(i) - cx, y As Double = p(i + 1) - cy
					p(i) = cx + x * Math.Cos(a) - y * Math.Sin(a)
					p(i + 1) = cy + x * Math.Sin(a) + y * Math.Cos(a)
				Next
			Next
		End Sub

		''' <summary>
		''' The renderer draws into a Windows device context here. Under Mono no Graphics can draw on
		''' the handle that Graphics.GetHdc hands out (drawing through it fails with ObjectBusy until
		''' ReleaseHdc), so the stand-in draws nothing.
		''' </summary>
		Public Sub DrawRect(ByVal DC As Integer, ByVal Source As Rect3D, ByVal Target As Rect2D)
		End Sub

		''' <summary>Reads group-code/value line pairs, reporting the percentage read to Progress.</summary>
		Friend Sub LoadFromFile(ByVal FileName As String, ByVal Progress As Action(Of Integer))
			Dim t() As String = System.IO.File.ReadAllLines(FileName)
			Dim p() As Double = Nothing, variable As String = ""
			AssignImage(New DXFImage)
			For i As Integer = 0 To t.Length - 2 Step 2
				Dim code As Integer = CInt(Val(t(i))), v As String = t(i + 1).Trim()
				Select Case code
					Case 0
						p = Nothing
						variable = ""
						If v = "LINE" Then
							p = New Double(5) {}
							Lines.Add(p)
							LineLayers.Add("0")
						End If
					Case 9
						variable = v
					Case 70
						If variable = "$MEASUREMENT" Then Measurement = CInt(Val(v))
					Case 8
						If p IsNot Nothing Then LineLayers(LineLayers.Count - 1) = v
					Case 10, 20, 30, 11, 21, 31
						If p IsNot Nothing Then p((code Mod 10) * 3 + code \ 10 - 1) = Val(v)
				End Select
				Progress((i + 2) * 100 \ t.Length)
			Next
			Progress(100)
		End Sub

		Friend Sub SaveToFile(ByVal FileName As String)
			Dim t As New List(Of String)({"0", "SECTION", "2", "HEADER", "9", "$MEASUREMENT", "70", CStr(Measurement), "0", "ENDSEC", "0", "SECTION", "2", "ENTITIES"})
			For i As Integer = 0 To Lines.Count - 1
				t.AddRange({"0", "LINE", "8", LineLayers(i)})
				For j As Integer = 0 To 5
					t.AddRange({CStr(10 * (j Mod 3 + 1) + j \ 3), Str(Lines(i)(j))})
				Next
			Next
			t.AddRange({"0", "ENDSEC", "0", "EOF"})
			System.IO.File.WriteAllLines(FileName, t)
		End Sub
	End Class
End Namespace
