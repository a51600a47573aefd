''' <summary>
''' DrawSelection reads SelectedGradientTop, SelectedGradientMiddle, SelectedGradientBottom and
''' SelectedBorder from this table.
''' </summary>
Public MustInherit Class Vs2010CommonColorTable
    ''' <summary>
    ''' Every concrete subclass must override all ten of these read-only colors, since none has a
    ''' default here; adding a property makes each derived table supply it.
    ''' </summary>
    Public MustOverride ReadOnly Property TextColor As Color
    Public MustOverride ReadOnly Property SelectedBorder As Color
    Public MustOverride ReadOnly Property SelectedGradientTop As Color
    Public MustOverride ReadOnly Property SelectedGradientMiddle As Color
    Public MustOverride ReadOnly Property SelectedGradientBottom As Color
    ''' <summary>
    ''' Having no setters, a table's colors can't be changed from outside, so another scheme needs
    ''' another subclass.
    ''' </summary>
    Public MustOverride ReadOnly Property PressedBackground As Color
    Public MustOverride ReadOnly Property CheckedBackground As Color
    Public MustOverride ReadOnly Property CheckedSelectedBackground As Color
    Public MustOverride ReadOnly Property DropdownBorder As Color
    Public MustOverride ReadOnly Property Arrow As Color
End Class
