''' <summary>
''' Empty public class that declares no fields, properties or methods.
''' </summary>
Public Class Update

End Class
