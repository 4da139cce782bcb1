Public Class S_SJZD
    Inherits Form
End Class
Public Class AboutBox1
    Inherits Form
End Class
