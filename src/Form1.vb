' Hosts a drawing viewer control in a menu-driven window and routes each menu command to that
' control. Form1_Activated is the central refresh: it enables menu items by whether the control
' holds any image and whether that image is a vector drawing, then calls Form1_Resize to fit the
' control and progress bar to the window. Load events from the control drive the progress bar and
' the status bar, and a completed vector load refreshes the menus again. Black-and-white printing
' goes through a PrintDocument whose PrintPage handler draws a separate image object onto the
' printer's device context.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form1
	''' <summary>
	''' Holds the shared default instance that DefInstance returns; it is set either by the
	''' constructor or by the DefInstance getter.
	''' </summary>
	Private Shared m_vb6FormDefInstance As Form1
	''' <summary>
	''' Set only while the DefInstance getter is constructing a form, so that the constructor knows
	''' to register that new form as the default instance.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean

	Public Sub New()
		MyBase.New()
		' An existing default instance is never replaced here; only the first qualifying form
		' fills the empty slot.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' Any failure of the reflection lookup is swallowed, which leaves the default
				' instance unset rather than stopping construction.
				Try 
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	Public Shared Property DefInstance() As Form1
		Get
			' A default instance that was closed and disposed is rebuilt on the next access, so
			' callers never get a disposed form back.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New Form1()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As Form1)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	Private Sub CADViewX1_OnBeforeLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AxCADViewX1.OnBeforeLoad
		
		' Re-runs the menu refresh before a file loads, so the menus match the control's state
		' while loading.
		Form1_Activated(Me, New System.EventArgs())
	End Sub
	Private Sub Form1_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		
		' IsVector gates commands that need a vector drawing, such as Save As. IsNEmpty gates
		' commands that only need some image, raster or vector.
		Dim IsVector As Boolean
        IsVector = AxCADViewX1.IsVectGraphic()
		Dim IsNEmpty As Boolean
        IsNEmpty = Not AxCADViewX1.Empty
		'enable menu commands for vector and raster graphic
		mmiSaveAs.Enabled = IsVector
		mmiClose.Enabled = IsNEmpty
		mmiPrint.Enabled = IsNEmpty
		mmiPrintPreview.Enabled = IsNEmpty
		
		mmiZoomIn.Enabled = IsNEmpty
		mmiZoomOut.Enabled = IsNEmpty
		mmiPrevScale.Enabled = IsNEmpty
		mmiFit.Enabled = IsNEmpty
		
		'enable menu commands for vector graphic
		mmiWithoutBorder.Enabled = IsVector
		mmiRotClock.Enabled = IsVector
		mmiRotCounterClock.Enabled = IsVector
		mmiShowLayers.Enabled = IsVector
		mmiPrintBlackWhite.Enabled = IsVector
		
		' The refresh ends with a relayout, so every caller of Form1_Activated also gets the
		' control and progress bar resized.
		Form1_Resize(Me, New System.EventArgs())
	End Sub
	
	Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		
		' The control is kept 10 units narrower than the form.
		AxCADViewX1.Width = Me.Width - 10
        ' The control's height is set only when space remains below its top edge after reserving
        ' three status-bar heights. For example, a form height of 600, a status bar of 20 and a
        ' top of 30 give 600 - 60 - 30 = 510, so the height becomes 500. Otherwise the old height
        ' is kept.
        If Me.Height - 3 * statusBar.Height - AxCADViewX1.Top > 0 Then
            AxCADViewX1.Height = Me.Height - 3 * statusBar.Height - AxCADViewX1.Top - 10
        End If
		' The progress bar sits over the status bar at the same top and width.
		progressBar.Top = statusBar.Top
		progressBar.Width = statusBar.Width
	End Sub
	
	
	''' <summary>
	''' Each menu's Popup handler runs the same action as its Click handler. mmiShowToolBar and
	''' mmiWithoutBorder have only a Click handler.
	''' </summary>
	Public Sub mmAbout_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmAbout.Popup
		mmAbout_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmAbout.Click
		
		AxCADViewX1.ShowAbout()
	End Sub
	
	Public Sub mmiClose_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiClose.Popup
		mmiClose_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiClose.Click
		
		AxCADViewX1.CloseFile()
		' Closing leaves the control empty, so the menus are refreshed to disable the commands
		' that need an image.
		Form1_Activated(Me, New System.EventArgs())
	End Sub
	
	Public Sub mmiExit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiExit.Popup
		mmiExit_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiExit.Click
		
		Me.Close()
	End Sub
	
	Public Sub mmiFit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiFit.Popup
		mmiFit_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiFit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiFit.Click
		
		' Fit, Open, Print Preview, Save, Options and the zoom commands are passed to the control
		' as tool-button clicks, so they behave like the control's own toolbar buttons.
		AxCADViewX1.DoToolButtonClick(CADViewLib.TxToolButton.tbFit)
	End Sub
	
	Public Sub mmiLoadConfig_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiLoadConfig.Popup
		mmiLoadConfig_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiLoadConfig_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiLoadConfig.Click
		
		' The layouts bar is shown before the settings file is read.
		AxCADViewX1.LayoutsBarVisible = True
		Dim fileName As String
		' Load and save use the same file name, in the folder returned by VB6.GetPath, so a saved
		' configuration is the one loaded later.
		fileName = VB6.GetPath & "\Demo.ini"
		AxCADViewX1.LoadFromIni(fileName)
		' A relayout follows the load, because the loaded settings can change the control's bars.
		Form1_Resize(Me, New System.EventArgs())
	End Sub
	
	Public Sub mmiOpen_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiOpen.Popup
		mmiOpen_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiOpen.Click
		
		AxCADViewX1.DoToolButtonClick(CADViewLib.TxToolButton.tbOpen)
	End Sub
	
	Public Sub mmiPrevScale_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiPrevScale.Popup
		mmiPrevScale_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiPrevScale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiPrevScale.Click
		
		AxCADViewX1.PrevScale()
	End Sub
	
	Public Sub mmiPrint_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiPrint.Popup
		mmiPrint_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiPrint.Click
		
		AxCADViewX1.PrintImage()
	End Sub
	
	Public Sub mmiPrintPreview_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiPrintPreview.Popup
		mmiPrintPreview_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiPrintPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiPrintPreview.Click
		
		AxCADViewX1.DoToolButtonClick(CADViewLib.TxToolButton.tbPrintPreview)
	End Sub
	
	Public Sub mmiRotClock_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiRotClock.Popup
		mmiRotClock_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiRotClock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiRotClock.Click
		
		' The image is turned a quarter turn about the Z axis. The counterclockwise command passes
		' -90, and RefreshAfterRotate then redraws the view.
		AxCADViewX1.DXFImage.Rotate(CADViewLib.TxAxes.axZAxes, 90)
		AxCADViewX1.RefreshAfterRotate()
	End Sub
	
	Public Sub mmiRotCounterClock_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiRotCounterClock.Popup
		mmiRotCounterClock_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiRotCounterClock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiRotCounterClock.Click
		
		AxCADViewX1.DXFImage.Rotate(CADViewLib.TxAxes.axZAxes, -90)
		AxCADViewX1.RefreshAfterRotate()
	End Sub
	
	Public Sub mmiSaveAs_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiSaveAs.Popup
		mmiSaveAs_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiSaveAs.Click
		
		AxCADViewX1.DoToolButtonClick(CADViewLib.TxToolButton.tbSave)
	End Sub
	
	Public Sub mmiSaveConfig_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiSaveConfig.Popup
		mmiSaveConfig_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiSaveConfig_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiSaveConfig.Click
		
		AxCADViewX1.LayoutsBarVisible = True
		Dim fileName As String
		fileName = VB6.GetPath & "\Demo.ini"
		AxCADViewX1.SaveToIni(fileName)
	End Sub
	
	Public Sub mmiShowLayers_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiShowLayers.Popup
		mmiShowLayers_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiShowLayers_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiShowLayers.Click
		
		AxCADViewX1.ShowLayersDialog()
	End Sub
	
	Public Sub mmiShowLayoutsBar_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiShowLayoutsBar.Popup
		mmiShowLayoutsBar_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiShowLayoutsBar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiShowLayoutsBar.Click
		
		' This command, like the toolbar and border commands, flips the control's current setting,
		' so repeated clicks toggle it on and off.
		AxCADViewX1.LayoutsBarVisible = Not AxCADViewX1.LayoutsBarVisible
	End Sub
	
	Public Sub mmiShowOptions_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiShowOptions.Popup
		mmiShowOptions_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiShowOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiShowOptions.Click
		
		AxCADViewX1.DoToolButtonClick(CADViewLib.TxToolButton.tbShowOptionsDialog)
	End Sub
	
	Public Sub mmiShowToolBar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiShowToolBar.Click
		
		AxCADViewX1.ToolBarVisible = Not AxCADViewX1.ToolBarVisible
	End Sub
	
	Public Sub mmiWithoutBorder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiWithoutBorder.Click
		
		AxCADViewX1.IsWithoutBorder = Not AxCADViewX1.IsWithoutBorder
	End Sub
	
	Public Sub mmiZoomIn_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiZoomIn.Popup
		mmiZoomIn_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiZoomIn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiZoomIn.Click
		
		AxCADViewX1.DoToolButtonClick(CADViewLib.TxToolButton.tbZoomIn)
	End Sub
	
	Public Sub mmiZoomOut_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiZoomOut.Popup
		mmiZoomOut_Click(eventSender, eventArgs)
	End Sub
	Public Sub mmiZoomOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mmiZoomOut.Click
		
		AxCADViewX1.DoToolButtonClick(CADViewLib.TxToolButton.tbZoomOut)
	End Sub

	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		
		' Marks each key press as handled, so a text box this handler is attached to takes no
		' typed characters.
		eventArgs.Handled = True
		
	End Sub
	
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		
		eventArgs.Handled = True
		
	End Sub
	
	Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		
		eventArgs.Handled = True
		
	End Sub
	Private Sub CADViewX1_OnMouseMove(ByVal sender As System.Object, ByVal e As AxCADViewLib.ICADViewXEvents_OnMouseMoveEvent) Handles AxCADViewX1.OnMouseMove
		
		' Coordinates are shown only for vector drawings; for other images the status bar is
		' cleared.
		If AxCADViewX1.IsVectGraphic() Then
			' The mouse position in control pixels is converted to the drawing's own X, Y and Z
			' coordinates.
			Dim p As CADViewLib.Point3D = AxCADViewX1.CADCoords(e.x, e.y)
			sbpCoords.Text = "(" & Convert.ToString(p.X) & "; " & Convert.ToString(p.Y) & "; " & Convert.ToString(p.Z) & ")"
			
			' The status line joins the file name, size and coordinate panels, each separated by
			' three spaces.
			statusBar.Text = sbpFileName.Text & "   " & sbpSize.Text & "   " & sbpCoords.Text
		Else
			statusBar.Text = ""
		End If
	End Sub
	
	
	Private Sub CADViewX1_OnAfterLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxCADViewX1.OnAfterLoad
		
		' The bar is filled to its end when loading finishes, before it is hidden at the end of
		' this handler.
		progressBar.Value = progressBar.Maximum
		
		If AxCADViewX1.IsVectGraphic() Then
			sbpFileName.Text = AxCADViewX1.FileName
			' For a 210 by 297 drawing in millimetres, the size panel reads "Size in millimeters:
			' 210 X 297".
			sbpSize.Text = Convert.ToString(AxCADViewX1.mmWidth) & " X " & Convert.ToString(AxCADViewX1.mmHeight)
			If AxCADViewX1.Millimetres Then
				sbpSize.Text = "Size in millimeters: " & sbpSize.Text
			Else
				sbpSize.Text = "Size in inches: " & sbpSize.Text
			End If
			statusBar.Text = sbpFileName.Text & "   " & sbpSize.Text & "   " & sbpCoords.Text
			
			' A vector load re-runs the menu refresh, so the vector-only commands become enabled.
			Form1_Activated(sender, New System.EventArgs())
		End If
		progressBar.Visible = False
	End Sub
	
	Private Sub mmiPrintBlackWhite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmiPrintBlackWhite.Click
		Dim mDoc As New System.Drawing.Printing.PrintDocument

		Try
			If AxCADViewX1.IsVectGraphic Then
                ' Pages print in landscape when the image is wider than it is tall, and in
                ' portrait otherwise, including when both sides are equal.
                mDoc.DefaultPageSettings.Landscape = AxCADViewX1.CADImage.AbsWidth > AxCADViewX1.CADImage.AbsHeight
				' Print raises PrintPage, and this handler draws the page. HasMorePages is never
				' set, so a single page is printed.
				AddHandler mDoc.PrintPage, AddressOf mDoc_PrintPage
				mDoc.Print()
			End If
		Catch ex As Exception
			' Any print error is shown to the user rather than raised from the click handler.
			MessageBox.Show(ex.Message)
        Finally
            mDoc = Nothing
		End Try

	End Sub

	Private Sub mDoc_PrintPage(ByVal sender As System.Object, _
			ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
		Dim fH As Single, fW As Single 'Float Height/Width
		Dim nH As IntPtr   'hDC
        Dim rc As CADViewLib.Rect2D
        ' Drawing uses a separate image object given the control's image, so the black-and-white
        ' draw mode is set on that object and not on the control.
        Dim dxf As New CADViewLib.DXFImage
		Dim rImage As CADViewLib.Rect3D
		Try

			dxf.AssignImage(AxCADViewX1.CADImage)

			fW = dxf.AbsWidth       'size in mm
			fH = dxf.AbsHeight
			dxf.DrawMode = CADViewLib.TxDXFDrawMode.dmBlackAndWhite

			' A height of -1 skips drawing, and the page is printed with nothing on it.
			If fH <> -1 Then
				' Display units are set here, while the target rectangle is built in device pixels
				' from the margins.
				ev.Graphics.PageUnit = GraphicsUnit.Display
				rc = New CADViewLib.Rect2D
				rc.Left = 0
				rc.Top = 0

				' MarginBounds is measured in hundredths of an inch, the unit that the pixel
				' conversion below expects.
				rc.Right = ev.MarginBounds.Width
				rc.Bottom = ev.MarginBounds.Height

				' Hundredths of an inch become device pixels: each axis is scaled by its dpi / 100.
				' For example, a margin width of 650 at 600 dpi gives Right = 650 * 600 / 100 = 3900.
				rc.Right = rc.Left + CInt((rc.Right - rc.Left) * ev.Graphics.DpiX / 100)
				rc.Bottom = rc.Top + CInt((rc.Bottom - rc.Top) * ev.Graphics.DpiY / 100)

				dxf.NullWidth = 0
				If fW > 0 Then
					' Height is derived from the width to keep the drawing's aspect. Width 3900,
					' fH 200 and fW 400 give Bottom 1950. The fW > 0 check avoids dividing by
					' zero.
					rc.Bottom = rc.Top + (rc.Right - rc.Left) * fH / fW
				End If
				' The drawing's full extents form the source rectangle, so the whole drawing is
				' scaled into the target rectangle.
				rImage = dxf.Extents
				' The device context is passed to DrawRect as an integer handle. ReleaseHdc must
				' follow before the Graphics object is used again.
				nH = ev.Graphics.GetHdc()   'hDC

				dxf.DrawRect(nH.ToInt32, rImage, rc)

				ev.Graphics.ReleaseHdc(nH)
			End If


		Catch ex As Exception
			MessageBox.Show(ex.Message)
		Finally
			dxf = Nothing

		End Try

	End Sub

	Private Sub AxCADViewX1_OnProgress(ByVal sender As System.Object, ByVal e As AxCADViewLib.ICADViewXEvents_OnProgressEvent) Handles AxCADViewX1.OnProgress
		' The bar's Minimum and Maximum must cover each percent value, because a ProgressBar
		' throws on a Value outside that range.
		progressBar.Value = e.percentDone
	End Sub
	
	Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
		' The window title is built from the control's product name and version.
		Me.Text = AxCADViewX1.CtlProductName & " " & AxCADViewX1.CtlProductVersion & " demo for VB.NET"
		
	End Sub
End Class
