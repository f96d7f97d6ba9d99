Public Class ModalForm
    Inherits Form
End Class
