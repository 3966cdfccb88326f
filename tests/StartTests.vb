''' <summary>
''' Checks Form1 as first shown: its title, its disabled file menus, how resizing lays out the
''' viewer and progress bar, and DefInstance.
''' </summary>
Public Class StartTests
	<Fact>
	Public Sub StartsWithTitleAndFileMenusDisabled()
		Using f As Form1 = ShownForm()
			Assert.Equal(f.AxCADViewX1.CtlProductName & " " & f.AxCADViewX1.CtlProductVersion & " demo for VB.NET", f.Text)
			Raise(f, GetType(Form), "OnActivated", EventArgs.Empty)
			For Each item As MenuItem In {f.mmiSaveAs, f.mmiClose, f.mmiPrint, f.mmiPrintBlackWhite, f.mmiPrintPreview, f.mmiZoomIn, f.mmiZoomOut, f.mmiPrevScale, f.mmiFit, f.mmiWithoutBorder, f.mmiRotClock, f.mmiRotCounterClock, f.mmiShowLayers}
				Assert.False(item.Enabled, item.Text)
			Next
		End Using
	End Sub

	<Fact>
	Public Sub ResizeLaysOutViewerAndProgressBar()
		Using f As Form1 = ShownForm()
			f.Height = 530
			' The viewer fills the form less three status-bar heights, its own top and 10 pixels;
			' a size that would leave nothing keeps the old height.
			Assert.Equal(530 - 3 * f.statusBar.Height - f.AxCADViewX1.Top - 10, f.AxCADViewX1.Height)
			Dim kept As Integer = f.AxCADViewX1.Height
			f.Height = 3 * f.statusBar.Height
			Assert.True(f.Height - 3 * f.statusBar.Height - f.AxCADViewX1.Top <= 0)
			Assert.Equal(kept, f.AxCADViewX1.Height)
			Assert.Equal(f.statusBar.Top, f.progressBar.Top)
			Assert.Equal(f.statusBar.Width, f.progressBar.Width)
		End Using
	End Sub

	<Fact>
	Public Sub DefInstanceIsKeptUntilDisposed()
		' DefInstance hands back the same form until it is disposed, then a new one.
		Dim first As Form1 = Form1.DefInstance
		Assert.Same(first, Form1.DefInstance)
		first.Dispose()
		Using second As Form1 = Form1.DefInstance
			Assert.NotSame(first, second)
			Assert.False(second.IsDisposed)
		End Using
	End Sub
End Class
