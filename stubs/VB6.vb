' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), which this
' machine does not have: only VB6.GetPath, which Form1 calls.
Namespace Microsoft.VisualBasic.Compatibility
	Public Class VB6
		''' <summary>The folder of the running program, with no trailing separator.</summary>
		Public Shared Function GetPath() As String
			GetPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(System.IO.Path.DirectorySeparatorChar)
		End Function
	End Class
End Namespace
