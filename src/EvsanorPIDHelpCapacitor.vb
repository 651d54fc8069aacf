''' <summary>
''' Declares an empty class with no members, visible only within its assembly.
''' </summary>
Friend Class EvsanorPIDHelpCapacitor

End Class
