' Stand-in for the control library's ProgressBar.ProgressbarWithPercentage: a plain ProgressBar
' that holds the four properties the designer sets and draws nothing of its own.
Namespace ProgressBar
    Public Class ProgressbarWithPercentage
        Inherits System.Windows.Forms.ProgressBar

        Public Property OverlayTextColor As System.Drawing.Color
        Public Property Percentage As Double
        Public Property PercentageAlign As System.Drawing.ContentAlignment
        Public Property TextColor As System.Drawing.Color
    End Class
End Namespace
