Public Class CustomComboBox
    Inherits ComboBox
End Class
