Public Class ControlCHSetting
 Inherits UserControl
End Class
