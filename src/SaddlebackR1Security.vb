''' <summary>
''' Declares an empty class that holds no fields, methods or state.
''' </summary>
Class SaddlebackR1Security

End Class
