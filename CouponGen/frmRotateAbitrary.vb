''' <summary>
''' Declares a public class whose body here holds no fields, methods or handlers.
''' </summary>
Public Class frmRotateAbitrary

End Class
