Option Strict Off
Option Explicit On

' The calibration window. Mainform writes the step texts into Text1 and reads the measured vacuum
' from T_Kalibwert, while the user works Weiter and Abbruch on Mainform.
Friend Class Kalibrierung
	Inherits System.Windows.Forms.Form
End Class
