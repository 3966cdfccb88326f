''' <summary>
''' Checks Form1 once its viewer holds a file: each test shows a new Form1, loads a drawing or
''' picture written by the helpers, calls a menu handler or raises a Windows Forms event method, and
''' checks the menus, status bar, reported dialog or printed-page count.
''' </summary>
Public Class FileTests
	''' <summary>
	''' The thirteen items that need an open file.
	''' </summary>
	Private Shared ReadOnly FileMenus As Func(Of Form1, MenuItem()) = Function(f) {f.mmiSaveAs, f.mmiClose, f.mmiPrint, f.mmiPrintBlackWhite, f.mmiPrintPreview, f.mmiZoomIn, f.mmiZoomOut, f.mmiPrevScale, f.mmiFit, f.mmiWithoutBorder, f.mmiRotClock, f.mmiRotCounterClock, f.mmiShowLayers}

	''' <summary>
	''' The drawing's $MEASUREMENT value picks the unit: the viewer reports millimetres for any
	''' nonzero value, so 1 gives millimeters and 0 gives inches.
	''' </summary>
	<Theory>
	<InlineData(1, "millimeters")>
	<InlineData(0, "inches")>
	Public Sub OpenDrawingShowsFileAndSizeAndEnablesMenus(ByVal measurement As Integer, ByVal unit As String)
		Using f As Form1 = ShownForm()
			Dim file As String = DrawingFile(measurement)
			f.AxCADViewX1.LoadFile(file)
			' The lines run from (0, 0) to (400, 200) and from (0, 200) to (400, 0), so the
			' extents are 400 by 200.
			Assert.Equal(file & "   Size in " & unit & ": 400 X 200   ", f.statusBar.Text)
			Assert.All(FileMenus(f), Sub(item) Assert.True(item.Enabled, item.Text))
			Assert.False(f.progressBar.Visible)
		End Using
	End Sub

	<Fact>
	Public Sub OpenPictureEnablesViewingMenusOnActivation()
		Using f As Form1 = ShownForm()
			f.AxCADViewX1.LoadFile(PictureFile())
			' Picture menus are set when the form activates; a picture is not a vector graphic, so
			' saving, rotating, border, layers and black-and-white printing stay off.
			Raise(f, GetType(Form), "OnActivated", EventArgs.Empty)
			Assert.All({f.mmiClose, f.mmiPrint, f.mmiPrintPreview, f.mmiZoomIn, f.mmiZoomOut, f.mmiPrevScale, f.mmiFit}, Sub(item) Assert.True(item.Enabled, item.Text))
			Assert.All({f.mmiSaveAs, f.mmiRotClock, f.mmiRotCounterClock, f.mmiWithoutBorder, f.mmiShowLayers, f.mmiPrintBlackWhite}, Sub(item) Assert.False(item.Enabled, item.Text))
		End Using
	End Sub

	<Fact>
	Public Sub MouseMoveShowsCoordinatesOverDrawingOnly()
		Using f As Form1 = ShownForm()
			f.AxCADViewX1.LoadFile(DrawingFile(1))
			Dim x As Integer = f.AxCADViewX1.ClientSize.Width \ 2, y As Integer = f.AxCADViewX1.ClientSize.Height \ 2
			Raise(f.AxCADViewX1, GetType(Control), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
			Dim p As CADViewLib.Point3D = f.AxCADViewX1.CADCoords(x, y)
			' The drawing's middle (200, 100) is centred in the area below the toolbar, so the
			' client centre is near X 200 but only somewhere inside 0 to 200 for Y.
			Assert.InRange(p.X, 199, 201)
			Assert.InRange(p.Y, 1, 199)
			Assert.EndsWith("   (" & Convert.ToString(p.X) & "; " & Convert.ToString(p.Y) & "; 0)", f.statusBar.Text)
			f.AxCADViewX1.LoadFile(PictureFile())
			Raise(f.AxCADViewX1, GetType(Control), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
			Assert.Equal("", f.statusBar.Text)
		End Using
	End Sub

	<Fact>
	Public Sub SaveAsOpensSaveDialog()
		Using f As Form1 = ShownForm()
			f.AxCADViewX1.LoadFile(DrawingFile(1))
			Assert.Equal("DialogForm: Save As", CloseDialog(Sub() f.mmiSaveAs_Click(f.mmiSaveAs, EventArgs.Empty)))
		End Using
	End Sub

	<Fact>
	Public Sub CloseDisablesFileMenus()
		Using f As Form1 = ShownForm()
			f.AxCADViewX1.LoadFile(DrawingFile(1))
			f.mmiClose_Click(f.mmiClose, EventArgs.Empty)
			Assert.True(f.AxCADViewX1.Empty)
			Assert.All(FileMenus(f), Sub(item) Assert.False(item.Enabled, item.Text))
		End Using
	End Sub

	<Fact>
	Public Sub PrintSendsPageToDefaultPrinter()
		Using f As Form1 = ShownForm()
			f.AxCADViewX1.LoadFile(DrawingFile(1))
			' PrintedPages waits for the print queue to empty before counting, so the page from
			' Print is counted.
			Dim before As Integer = PrintedPages()
			f.mmiPrint_Click(f.mmiPrint, EventArgs.Empty)
			Assert.Equal(before + 1, PrintedPages())
		End Using
	End Sub

	<Fact>
	Public Sub PrintBlackAndWhitePrintsDrawingsOnly()
		Using f As Form1 = ShownForm()
			Dim before As Integer = PrintedPages()
			f.AxCADViewX1.LoadFile(PictureFile())
			' Null means no modal dialog opened; only the drawing's print adds a page.
			Assert.Null(CloseDialog(Sub() f.mmiPrintBlackWhite.PerformClick()))
			f.AxCADViewX1.LoadFile(DrawingFile(1))
			Assert.Null(CloseDialog(Sub() f.mmiPrintBlackWhite.PerformClick()))
			Assert.Equal(before + 1, PrintedPages())
		End Using
	End Sub

	<Fact>
	Public Sub PrintPreviewOpensPreviewDialog()
		Using f As Form1 = ShownForm()
			f.AxCADViewX1.LoadFile(DrawingFile(1))
			Assert.Equal("PrintPreviewDialog: ", CloseDialog(Sub() f.mmiPrintPreview_Click(f.mmiPrintPreview, EventArgs.Empty)))
		End Using
	End Sub

	<Fact>
	Public Sub ExitClosesForm()
		' No Using: Exit itself disposes the form.
		Dim f As Form1 = ShownForm()
		f.mmiExit_Click(f.mmiExit, EventArgs.Empty)
		Assert.True(f.IsDisposed)
	End Sub
End Class
