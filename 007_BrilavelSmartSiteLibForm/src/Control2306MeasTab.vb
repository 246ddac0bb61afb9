Public Class Control2306MeasTab
 Inherits UserControl
End Class
