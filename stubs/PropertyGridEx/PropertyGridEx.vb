' Stand-in for the PropertyGridEx control, which no package registry serves. Only the members that the
' program calls are here: a PropertyGrid that, with ShowCustomProperties set, shows the items added to
' Item as its properties (through a custom type descriptor), plus the help labels and the tool strip.
Imports System.ComponentModel
Imports System.Reflection

Namespace PropertyGridEx

    Public Class PropertyGridEx
        Inherits PropertyGrid

        Private ReadOnly _items As New CustomPropertyCollection()
        Private _showCustom As Boolean
        Private _docImage As Image
        Private _docTitle As Label
        Private _docDescription As Label
        Private _toolStrip As ToolStrip

        ''' <summary>
        ''' The items shown as properties while ShowCustomProperties is set.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Item As CustomPropertyCollection
            Get
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Setting it shows the current items (again, so items changed since show up); clearing it
        ''' leaves the grid to whatever SelectedObject is set next.
        ''' </summary>
        <DefaultValue(False)>
        Public Property ShowCustomProperties As Boolean
            Get
                Return _showCustom
            End Get
            Set(ByVal value As Boolean)
                _showCustom = value
                If value Then
                    MyBase.SelectedObject = New CustomPropertiesView(_items)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The title label of the grid's help area.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DocCommentTitle As Label
            Get
                If _docTitle Is Nothing Then _docTitle = If(FindHelpLabel(True), New Label())
                Return _docTitle
            End Get
        End Property

        ''' <summary>
        ''' The description label of the grid's help area.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DocCommentDescription As Label
            Get
                If _docDescription Is Nothing Then _docDescription = If(FindHelpLabel(False), New Label())
                Return _docDescription
            End Get
        End Property

        ''' <summary>
        ''' An image for the help area, drawn at its left edge when set.
        ''' </summary>
        <DefaultValue(GetType(Image), Nothing)>
        Public Property DocCommentImage As Image
            Get
                Return _docImage
            End Get
            Set(ByVal value As Image)
                _docImage = value
                Dim title As Label = DocCommentTitle
                title.Image = value
                title.ImageAlign = ContentAlignment.MiddleLeft
            End Set
        End Property

        ''' <summary>
        ''' The grid's own tool strip (sort buttons).
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ToolStrip As ToolStrip
            Get
                If _toolStrip Is Nothing Then _toolStrip = If(FindChild(Of ToolStrip)(Me), New ToolStrip())
                Return _toolStrip
            End Get
        End Property

        Private Shared Function FindChild(Of T As Control)(ByVal parent As Control) As T
            For Each c As Control In parent.Controls
                If TypeOf c Is T Then Return DirectCast(c, T)
                Dim found As T = FindChild(Of T)(c)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' The help area's labels are private to PropertyGrid: Mono keeps them as
        ''' help_title_label/help_description_label, .NET Framework in its doc comment control.
        ''' </summary>
        Private Function FindHelpLabel(ByVal title As Boolean) As Label
            Const flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
            Dim f As FieldInfo = GetType(PropertyGrid).GetField(If(title, "help_title_label", "help_description_label"), flags)
            If f IsNot Nothing Then Return TryCast(f.GetValue(Me), Label)
            Dim docField As FieldInfo = GetType(PropertyGrid).GetField("doccomment", flags)
            If docField Is Nothing Then Return Nothing
            Dim doc As Object = docField.GetValue(Me)
            If doc Is Nothing Then Return Nothing
            Dim labelField As FieldInfo = doc.GetType().GetField(If(title, "m_labelTitle", "m_labelDesc"), flags)
            If labelField Is Nothing Then Return Nothing
            Return TryCast(labelField.GetValue(doc), Label)
        End Function
    End Class

End Namespace
