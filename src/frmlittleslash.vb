''' <summary>
''' Declares the public class; its body here adds no members or behavior.
''' </summary>
Public Class frmlittleslash

End Class
