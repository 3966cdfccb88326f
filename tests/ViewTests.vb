''' <summary>
''' Checks Form1's view items against the viewer: zooms and fit through the coordinates shown under
''' a fixed pixel, rotation through the drawing's size, and the bar, border, options, layers,
''' configuration and about items through the viewer's settings or the dialog that CloseDialog
''' reports.
''' </summary>
Public Class ViewTests
	''' <summary>The coordinates that Form1 shows for the mouse at pixel (100, 100) of the viewer.</summary>
	Private Shared Function Coordinates(ByVal f As Form1) As String
		' Control.OnMouseMove raises MouseMove, which the viewer passes on to Form1 as its own
		' OnMouseMove.
		Raise(f.AxCADViewX1, GetType(Control), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 100, 100, 0))
		Coordinates = f.sbpCoords.Text
	End Function

	<Fact>
	Public Sub ZoomPreviousScaleAndFitChangeCoordinatesUnderMouse()
		Using f As Form1 = ShownForm()
			f.AxCADViewX1.LoadFile(DrawingFile(1))
			Dim fitted As String = Coordinates(f)
			f.mmiZoomIn_Click(f.mmiZoomIn, EventArgs.Empty)
			Dim zoomed As String = Coordinates(f)
			Assert.NotEqual(fitted, zoomed)
			f.mmiZoomOut_Click(f.mmiZoomOut, EventArgs.Empty)
			' Zoom works about the client centre c, so an offset o becomes c - (c - o) * 2 and
			' then goes back: with c 200 and o 50, 50 gives -100, which gives 50 again.
			Assert.Equal(fitted, Coordinates(f))
			f.mmiPrevScale_Click(f.mmiPrevScale, EventArgs.Empty)
			' Each zoom pushed the view before it, so PrevScale pops the zoomed view first, then
			' the fitted one.
			Assert.Equal(zoomed, Coordinates(f))
			f.mmiPrevScale_Click(f.mmiPrevScale, EventArgs.Empty)
			Assert.Equal(fitted, Coordinates(f))
			f.mmiZoomIn_Click(f.mmiZoomIn, EventArgs.Empty)
			f.mmiFit_Click(f.mmiFit, EventArgs.Empty)
			Assert.Equal(fitted, Coordinates(f))
		End Using
	End Sub

	<Fact>
	Public Sub RotationSwapsWidthAndHeight()
		Using f As Form1 = ShownForm()
			f.AxCADViewX1.LoadFile(DrawingFile(1))
			f.mmiRotClock_Click(f.mmiRotClock, EventArgs.Empty)
			' The clockwise turn swaps the sides of the 400 by 200 drawing, and the
			' counter-clockwise one swaps them back; 6 is the decimal precision compared.
			Assert.Equal(200, f.AxCADViewX1.CADImage.AbsWidth, 6)
			Assert.Equal(400, f.AxCADViewX1.CADImage.AbsHeight, 6)
			f.mmiRotCounterClock_Click(f.mmiRotCounterClock, EventArgs.Empty)
			Assert.Equal(400, f.AxCADViewX1.CADImage.AbsWidth, 6)
			Assert.Equal(200, f.AxCADViewX1.CADImage.AbsHeight, 6)
		End Using
	End Sub

	<Fact>
	Public Sub BorderToolbarAndLayoutsBarItemsFlipTheirSettings()
		Using f As Form1 = ShownForm()
			Dim viewer As AxCADViewLib.AxCADViewX = f.AxCADViewX1
			Dim before() As Boolean = {viewer.IsWithoutBorder, viewer.ToolBarVisible, viewer.LayoutsBarVisible}
			f.mmiWithoutBorder_Click(f.mmiWithoutBorder, EventArgs.Empty)
			f.mmiShowToolBar_Click(f.mmiShowToolBar, EventArgs.Empty)
			f.mmiShowLayoutsBar_Click(f.mmiShowLayoutsBar, EventArgs.Empty)
			Assert.Equal({Not before(0), Not before(1), Not before(2)}, {viewer.IsWithoutBorder, viewer.ToolBarVisible, viewer.LayoutsBarVisible})
		End Using
	End Sub

	<Fact>
	Public Sub OptionsItemOpensOptionsDialog()
		Using f As Form1 = ShownForm()
			Assert.Equal("Form: Options", CloseDialog(Sub() f.mmiShowOptions_Click(f.mmiShowOptions, EventArgs.Empty)))
		End Using
	End Sub

	<Fact>
	Public Sub ShowLayersNamesEachLayer()
		Using f As Form1 = ShownForm()
			f.AxCADViewX1.LoadFile(DrawingFile(1))
			' Layers are the distinct layer names in the order their lines appear.
			Assert.Equal("MessageBoxForm: Layers: Walls" & vbCrLf & "Doors", CloseDialog(Sub() f.mmiShowLayers_Click(f.mmiShowLayers, EventArgs.Empty)))
		End Using
	End Sub

	<Fact>
	Public Sub LoadConfigurationRestoresSavedSettings()
		Dim ini As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Demo.ini")
		' Deleting first means only the save can create the file; the test assumes the toolbar
		' starts visible.
		IO.File.Delete(ini)
		Using f As Form1 = ShownForm()
			f.mmiSaveConfig_Click(f.mmiSaveConfig, EventArgs.Empty)
			Assert.True(IO.File.Exists(ini))
			f.mmiShowToolBar_Click(f.mmiShowToolBar, EventArgs.Empty)
			Assert.False(f.AxCADViewX1.ToolBarVisible)
			f.mmiLoadConfig_Click(f.mmiLoadConfig, EventArgs.Empty)
			Assert.True(f.AxCADViewX1.ToolBarVisible)
		End Using
	End Sub

	<Fact>
	Public Sub AboutNamesProductAndVersion()
		Using f As Form1 = ShownForm()
			Assert.Equal("MessageBoxForm: About: " & f.AxCADViewX1.CtlProductName & " " & f.AxCADViewX1.CtlProductVersion, CloseDialog(Sub() f.mmAbout_Click(f.mmAbout, EventArgs.Empty)))
		End Using
	End Sub
End Class
