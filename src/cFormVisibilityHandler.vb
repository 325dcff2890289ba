Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Decides whether a form's position is usable on the current screen layout.
''' </summary>
Public Class cFormVisibilityHandler
	''' <summary>
	''' If the form is vividle it has to be more than this number of pixels on screen
	''' </summary>
	''' <remarks>Currently 100 is hardcoded !</remarks>
	Dim min_width_on_screen As Integer = 100
	Dim min_height_on_screen As Integer = 100

	''' <summary>
	''' Check that at least min_width_on_screen x min_height_on_screen pixels of a rectangle are visible on one of the screens. Parts on other screens do not add up
	''' </summary>
	''' <remarks>Usually used if a form is expected to open on a specific screen</remarks>
	Public Function RectangleVisibleOnScreen(ByVal rectangle As Rectangle) As Boolean
		Dim visible As Boolean = False
		Dim intersect_rectangle As Rectangle

		'Check for all screens if there is a visible rectangle which is more than min width and min height
		For Each currentScreen As Screen In Screen.AllScreens
			intersect_rectangle = Rectangle.Intersect(rectangle, currentScreen.Bounds)
			' Both limits must hold on the same screen. Two 60-pixel-wide slices on two screens
			' fail, although 120 pixels show in total.
			If intersect_rectangle.Width >= min_width_on_screen And intersect_rectangle.Height >= min_height_on_screen Then
				visible = True
			End If
		Next

		Return visible
	End Function

	''' <summary>
	''' Checks if a form is visible on any screen
	''' </summary>
	''' <remarks>Usually used to open a form and check if it is visible; in which case it is moved</remarks>
	Public Function FormVisibleOnScreens(ByVal form As Form) As Boolean
		' Nothing reads as not visible, the same result as an off-screen form.
		If form Is Nothing Then
			Return False
		End If
		Return RectangleVisibleOnScreen(form.Bounds)
	End Function
End Class
