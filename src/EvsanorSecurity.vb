''' <summary>
''' Controls and layout are declared in the designer half of this partial class.
''' </summary>
Class EvsanorSecurity

End Class
