' A double-buffered ListView that repaints itself fully on every resize, and on vertical scroll
' messages while grid lines show; the write-only Redraw property turns the UserPaint style off
' when set True and on when set False.
Option Explicit On

Imports System.Windows.Forms

Friend Class ListviewFixed
	Inherits ListView

	Const WM_VSCROLL As Integer = 277
	Private prevTopItem As Integer

	Public Sub New()
		MyBase.SetStyle(ControlStyles.DoubleBuffer, True)
	End Sub

	Protected Overrides Sub WndProc(ByRef m As Message)
		If (m.Msg = WM_VSCROLL) AndAlso GridLines Then
			' Checking against the last top index skips repaints for scroll messages that leave
			' the view where it was; prevTopItem starts at 0, the first row.
			If TopItem.Index <> prevTopItem Then
				Refresh()
				prevTopItem = TopItem.Index
			End If
		End If
		MyBase.WndProc(m)
	End Sub

	Private Sub ListviewFixed_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		Refresh()
	End Sub

	Friend WriteOnly Property Redraw() As Boolean
		Set(ByVal value As Boolean)
			If value Then
				MyBase.SetStyle(ControlStyles.UserPaint, False)
			Else
				MyBase.SetStyle(ControlStyles.UserPaint, True)
			End If
		End Set
	End Property
End Class
