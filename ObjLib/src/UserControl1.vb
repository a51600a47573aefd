''' <summary>
''' Friend class with no members, visible only within its assembly.
''' </summary>
Friend Class UserControl1

End Class
