''' <summary>
''' Form class whose body declares no members or behavior.
''' </summary>
Public Class FormSub

End Class
