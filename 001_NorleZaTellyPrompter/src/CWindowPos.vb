' Copies a form's window state, location, size and, for forms implementing IWindowInfo, an extra
' info string, and applies them back to a form. Value turns these into one colon-separated string
' and parses it back, so a position can be saved as text and restored with Recall.
Imports System
Imports System.Windows.Forms

Friend Class CWindowPos
	Public State As FormWindowState
	Public Location As Drawing.Point
	Public Size As Drawing.Size
	Public WindowInfo As String

	Public Sub Store(Byval frm As System.Windows.Forms.Form)
		With frm
			State = .WindowState
			Location = .Location
			Size = .Size
			If TypeOf frm Is IWindowInfo Then
				WindowInfo = DirectCast(frm, IWindowInfo).WindowInfo
			Else
				WindowInfo = ""
			End If
		End With
	End Sub

	Public Sub Recall(Byval frm As System.Windows.Forms.Form)
		With frm
			.WindowState = State
			' Manual, or a start position such as CenterScreen moves the window again when shown.
			.StartPosition = FormStartPosition.Manual
			.Location = Location
			' Only sizable forms get their stored size back.
			If .FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable Then _
		      .Size = Size
			If TypeOf frm Is IWindowInfo Then
				DirectCast(frm, IWindowInfo).WindowInfo = WindowInfo
			Else
				WindowInfo = ""
			End If
		End With
	End Sub

	Public Property Value() As String
		Get
			Return State.ToString _
		     & ":" & Location.X & ":" & Location.Y _
		     & ":" & Size.Width & ":" & Size.Height _
		     & ":" & WindowInfo
		End Get
		Set(ByVal Value As String)
			Dim data() As String
			' For example, "Normal:10:20:300:200:a:b" gives six fields, with data(5) = "a:b". With
			' fewer than five fields, nothing changes.
			data = Split(Value, ":", 6)
			If data.Length < 5 Then Exit Property
			State = [Enum].Parse(GetType(FormWindowState), data(0))
			Location.X = Val(data(1))
			Location.Y = Val(data(2))
			Size.Width = Val(data(3))
			Size.Height = Val(data(4))
			' The sixth field is the rest of the value, so WindowInfo may contain colons.
			If data.Length = 6 Then
				WindowInfo = data(5)
			Else
				WindowInfo = ""
			End If
		End Set
	End Property

	Public Overrides Function ToString() As String
		Return Value
	End Function
End Class
