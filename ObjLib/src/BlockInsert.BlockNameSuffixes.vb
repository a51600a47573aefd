Partial Public Class BlockInsert
    ' Suffixes of the block definitions a symbol switches between (section type; material,
    ' assembly, disassembly). Their values are not in the repository, so each holds its own name.
    Public Const Eklenti_kesitTipi As String = "Eklenti_kesitTipi"
    Public Const Eklenti_malzeme As String = "Eklenti_malzeme"
    Public Const Eklenti_montaj As String = "Eklenti_montaj"
    Public Const Eklenti_demontaj As String = "Eklenti_demontaj"
End Class
