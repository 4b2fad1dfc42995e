''' <summary>
''' Declares a public class whose body has no members.
''' </summary>
Public Class FormCheck

End Class
