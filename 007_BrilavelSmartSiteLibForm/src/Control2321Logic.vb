Public Class Control2321Logic
 Inherits UserControl
End Class
