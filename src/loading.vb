''' <summary>
''' The loading form, which disp_loading shows and repaints; it has no code.
''' </summary>
Public Class loading

End Class
