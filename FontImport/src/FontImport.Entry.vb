' Opens a font-import window at a point the caller gives, keeps one process-wide reference to the
' caller's document, builds single-line font objects from vector arrays, and serves text from a
' masked byte table. FontImportClass is the entry point. showFontImport replaces the window it
' holds with a new one on every call, and ObjeAta writes the document into
' FontBuilder.ActiveDocument. CreateSingleLineFont takes two labels from ResourceStrings while it
' builds a font. ResourceStrings unmasks its whole table once in its shared constructor, before
' any getter runs, and each getter decodes its own slice on first use and caches it.
Imports ObjLib
Namespace FontImport
''' <summary>
''' Holds one window instance in FI between calls, so a caller needs only this class and a screen
''' point to show the dialog.
''' </summary>
Public Class FontImportClass
    ''' <summary>
    ''' Kept between calls so that the next showFontImport can close the earlier instance before it
    ''' creates a replacement.
    ''' </summary>
    Dim FI As FontImport
    Public Sub showFontImport(ByVal pos As System.Drawing.Point)
        ' On the first call FI is Nothing, so an instance is created here. That also makes the
        ' next check true, so this instance is closed and replaced at once.
        If FI Is Nothing Then
            FI = New FontImport
        End If
        ' FI is set in every case by this point, so each call ends with a newly created window.
        ' Close runs on the earlier instance before the reference to it is dropped.
        If Not FI Is Nothing Then
            FI.Close()
            FI = Nothing
            FI = New FontImport
        End If

        ' Location and TopMost are set on the new instance before ShowDialog, because this method
        ' keeps no other way to reach the window once it is shown.
        FI.Location = pos
        FI.TopMost = True
        FI.ShowDialog()
    End Sub


    ''' <summary>
    ''' Stores the caller's document in the module field. The Global. prefix resolves Glyphs from
    ''' the root namespace instead of from inside FontImport. FontBuilder is a module, so there is
    ''' one value for the whole process, and each call replaces it; it is not kept per
    ''' FontImportClass instance.
    ''' </summary>
    Public Sub ObjeAta(ByVal activedoc As Object)
        Global.Glyphs.FontBuilder.ActiveDocument = activedoc
    End Sub

End Class
End Namespace
Namespace Glyphs
''' <summary>
''' Module members are shared, so ActiveDocument, GlyphPath and IsDirty each exist once for the
''' process and are reached without an instance.
''' </summary>
Module FontBuilder

    ''' <summary>
    ''' Starts as a bare Object instead of Nothing, so readers get a non-Nothing value even before
    ''' ObjeAta has run. The type is Object, so whatever the caller passes is stored without
    ''' conversion.
    ''' </summary>
    Public ActiveDocument As Object = New Object

    Public GlyphPath As System.Drawing.Drawing2D.GraphicsPath
    ''' <summary>
    ''' Fields declared with Dim inside a Structure are Public, so all three can be read and written
    ''' from outside. Being a value type, a GlyphInfo is copied on each assignment.
    ''' </summary>
    Public Structure GlyphInfo
        Dim StartIndex As Integer
        Dim Length As Integer
        Dim Position As ObjLib.Vector
    End Structure
    ''' <summary>
    ''' Wraps one array of vectors in a new single-line font. The font gets one populated contour
    ''' whose segments are the given array, and then its bounding box is refreshed. This method does
    ''' not check segments, so an empty or Nothing array goes straight to the contour.
    ''' </summary>
    Public Function CreateSingleLineFont(ByVal segments() As ObjLib.Vector) As ObjLib.Fonts
        ' The origin vector is (0, 0, 0). The text arguments come from ResourceStrings entry 118
        ' and entry 0, with entry 0 used for two arguments. If no getter has been called yet, the
        ' first of these calls runs the ResourceStrings shared constructor.
        Dim newFont As New ObjLib.Fonts(New ObjLib.Vector(0, 0, 0), 0, 0, Global.Resources.ResourceStrings.GetString118(), Global.Resources.ResourceStrings.GetString0(), 1.0!, Global.Resources.ResourceStrings.GetString0(), 0.0)
        ' ReDim with an upper bound of 1 makes a two-slot array, indices 0 and 1. Only index 1 is
        ' filled below, so code that walks Contours from 0 meets slot 0 in whatever state ReDim
        ' left it.
        ReDim newFont.Contours(1)
        newFont.Contours(1) = New ObjLib.reginfo
        newFont.Contours(1).SegmentPtler = segments
        newFont.SingleLine = True
        ' Called last, after the contour and the SingleLine flag are assigned, so it works on the
        ' finished font and not on the bare one the constructor produced.
        newFont.BBoxupdate()
        Return newFont
    End Function
    ''' <summary>
    ''' Declared at module level, so there is one flag for the whole process and not one per font.
    ''' </summary>
    Public IsDirty As Boolean
End Module
End Namespace
Namespace Resources
''' <summary>
''' Keeps all text in one byte array, where each string is a fixed slice given as an offset and a
''' byte count. Getter N returns slice N, decoding it as UTF-8 on its first call and caching it in
''' DecodedStrings(N).
''' </summary>
<System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
Friend Class ResourceStrings
    ''' <summary>
    ''' After the shared constructor has unmasked it in place, this array holds the bytes that
    ''' DecodeString reads. The offsets and counts in the getters are measured in bytes of this
    ''' array, not in characters.
    ''' </summary>
    Friend Shared EncodedData() As Byte
    ''' <summary>
    ''' An upper bound of 118 gives 119 slots, one for each getter from GetString0 to GetString118.
    ''' A slot stays Nothing until its getter first runs.
    ''' </summary>
    Friend Shared DecodedStrings(118) As String

    ''' <summary>
    ''' Decodes count bytes starting at offset as UTF-8, stores the result at index and returns it.
    ''' The slices sit end to end: each getter's offset is the previous offset plus the previous
    ''' count. For example, entry 1 covers bytes 0 to 13, so entry 2 starts at 14, and entry 3
    ''' starts at 34 = 14 + 20. An offset and count that run past EncodedData make GetString throw,
    ''' so changing one slice's length means recomputing every later offset.
    ''' </summary>
    Private Shared Function DecodeString(ByVal index As Integer, ByVal offset As Integer, ByVal count As Integer) As String
        Dim decoded As String = System.Text.Encoding.UTF8.GetString(EncodedData, offset, count)
        ' Caching the result here is what lets each getter's If skip decoding on later calls.
        DecodedStrings(index) = decoded
        Return decoded
    End Function


    ''' <summary>
    ''' A count of 0 reads no bytes. The result is still a String and not Nothing, so it is cached
    ''' like any other entry and is decoded only once.
    ''' </summary>
    Public Shared Function GetString0() As String
        Return If(DecodedStrings(0), DecodeString(0, 0, 0))
    End Function

    ''' <summary>
    ''' If(a, b) evaluates b only when a is Nothing. So the first call decodes bytes 0 to 13, and
    ''' later calls return the cached string. Every getter below follows the same pattern.
    ''' </summary>
    Public Shared Function GetString1() As String
        Return If(DecodedStrings(1), DecodeString(1, 0, 14))
    End Function

    Public Shared Function GetString2() As String
        Return If(DecodedStrings(2), DecodeString(2, 14, 20))
    End Function

    Public Shared Function GetString3() As String
        Return If(DecodedStrings(3), DecodeString(3, 34, 13))
    End Function

    Public Shared Function GetString4() As String
        Return If(DecodedStrings(4), DecodeString(4, 47, 9))
    End Function

    Public Shared Function GetString5() As String
        Return If(DecodedStrings(5), DecodeString(5, 56, 5))
    End Function

    Public Shared Function GetString6() As String
        Return If(DecodedStrings(6), DecodeString(6, 61, 13))
    End Function

    Public Shared Function GetString7() As String
        Return If(DecodedStrings(7), DecodeString(7, 74, 11))
    End Function

    Public Shared Function GetString8() As String
        Return If(DecodedStrings(8), DecodeString(8, 85, 7))
    End Function

    Public Shared Function GetString9() As String
        Return If(DecodedStrings(9), DecodeString(9, 92, 16))
    End Function

    Public Shared Function GetString10() As String
        Return If(DecodedStrings(10), DecodeString(10, 108, 11))
    End Function

    Public Shared Function GetString11() As String
        Return If(DecodedStrings(11), DecodeString(11, 119, 9))
    End Function

    Public Shared Function GetString12() As String
        Return If(DecodedStrings(12), DecodeString(12, 128, 6))
    End Function

    Public Shared Function GetString13() As String
        Return If(DecodedStrings(13), DecodeString(13, 134, 21))
    End Function

    Public Shared Function GetString14() As String
        Return If(DecodedStrings(14), DecodeString(14, 155, 18))
    End Function

    Public Shared Function GetString15() As String
        Return If(DecodedStrings(15), DecodeString(15, 173, 6))
    End Function

    Public Shared Function GetString16() As String
        Return If(DecodedStrings(16), DecodeString(16, 179, 8))
    End Function

    Public Shared Function GetString17() As String
        Return If(DecodedStrings(17), DecodeString(17, 187, 12))
    End Function

    Public Shared Function GetString18() As String
        Return If(DecodedStrings(18), DecodeString(18, 199, 6))
    End Function

    Public Shared Function GetString19() As String
        Return If(DecodedStrings(19), DecodeString(19, 205, 11))
    End Function

    Public Shared Function GetString20() As String
        Return If(DecodedStrings(20), DecodeString(20, 216, 5))
    End Function

    Public Shared Function GetString21() As String
        Return If(DecodedStrings(21), DecodeString(21, 221, 7))
    End Function

    Public Shared Function GetString22() As String
        Return If(DecodedStrings(22), DecodeString(22, 228, 8))
    End Function

    Public Shared Function GetString23() As String
        Return If(DecodedStrings(23), DecodeString(23, 236, 12))
    End Function

    Public Shared Function GetString24() As String
        Return If(DecodedStrings(24), DecodeString(24, 248, 4))
    End Function

    Public Shared Function GetString25() As String
        Return If(DecodedStrings(25), DecodeString(25, 252, 17))
    End Function

    Public Shared Function GetString26() As String
        Return If(DecodedStrings(26), DecodeString(26, 269, 11))
    End Function

    Public Shared Function GetString27() As String
        Return If(DecodedStrings(27), DecodeString(27, 280, 15))
    End Function

    Public Shared Function GetString28() As String
        Return If(DecodedStrings(28), DecodeString(28, 295, 9))
    End Function

    ''' <summary>
    ''' Entries 29 to 38 are short, and most are one byte. Entry 31 is three bytes, 306 to 308,
    ''' which is why entry 32 starts at 309 and not at 307.
    ''' </summary>
    Public Shared Function GetString29() As String
        Return If(DecodedStrings(29), DecodeString(29, 304, 1))
    End Function

    Public Shared Function GetString30() As String
        Return If(DecodedStrings(30), DecodeString(30, 305, 1))
    End Function

    Public Shared Function GetString31() As String
        Return If(DecodedStrings(31), DecodeString(31, 306, 3))
    End Function

    Public Shared Function GetString32() As String
        Return If(DecodedStrings(32), DecodeString(32, 309, 1))
    End Function

    Public Shared Function GetString33() As String
        Return If(DecodedStrings(33), DecodeString(33, 310, 1))
    End Function

    Public Shared Function GetString34() As String
        Return If(DecodedStrings(34), DecodeString(34, 311, 1))
    End Function

    Public Shared Function GetString35() As String
        Return If(DecodedStrings(35), DecodeString(35, 312, 1))
    End Function

    Public Shared Function GetString36() As String
        Return If(DecodedStrings(36), DecodeString(36, 313, 1))
    End Function

    Public Shared Function GetString37() As String
        Return If(DecodedStrings(37), DecodeString(37, 314, 1))
    End Function

    Public Shared Function GetString38() As String
        Return If(DecodedStrings(38), DecodeString(38, 315, 1))
    End Function

    ''' <summary>
    ''' Entries 39 to 52 take two bytes each, so entry 39 + k starts at 316 + 2k. Entry 52 (k = 13)
    ''' starts at 342, and entry 53 starts at 344.
    ''' </summary>
    Public Shared Function GetString39() As String
        Return If(DecodedStrings(39), DecodeString(39, 316, 2))
    End Function

    Public Shared Function GetString40() As String
        Return If(DecodedStrings(40), DecodeString(40, 318, 2))
    End Function

    Public Shared Function GetString41() As String
        Return If(DecodedStrings(41), DecodeString(41, 320, 2))
    End Function

    Public Shared Function GetString42() As String
        Return If(DecodedStrings(42), DecodeString(42, 322, 2))
    End Function

    Public Shared Function GetString43() As String
        Return If(DecodedStrings(43), DecodeString(43, 324, 2))
    End Function

    Public Shared Function GetString44() As String
        Return If(DecodedStrings(44), DecodeString(44, 326, 2))
    End Function

    Public Shared Function GetString45() As String
        Return If(DecodedStrings(45), DecodeString(45, 328, 2))
    End Function

    Public Shared Function GetString46() As String
        Return If(DecodedStrings(46), DecodeString(46, 330, 2))
    End Function

    Public Shared Function GetString47() As String
        Return If(DecodedStrings(47), DecodeString(47, 332, 2))
    End Function

    Public Shared Function GetString48() As String
        Return If(DecodedStrings(48), DecodeString(48, 334, 2))
    End Function

    Public Shared Function GetString49() As String
        Return If(DecodedStrings(49), DecodeString(49, 336, 2))
    End Function

    Public Shared Function GetString50() As String
        Return If(DecodedStrings(50), DecodeString(50, 338, 2))
    End Function

    Public Shared Function GetString51() As String
        Return If(DecodedStrings(51), DecodeString(51, 340, 2))
    End Function

    Public Shared Function GetString52() As String
        Return If(DecodedStrings(52), DecodeString(52, 342, 2))
    End Function

    ''' <summary>
    ''' The first entry after the two-byte run. It takes 15 bytes, so entry 54 begins at 359 = 344 +
    ''' 15.
    ''' </summary>
    Public Shared Function GetString53() As String
        Return If(DecodedStrings(53), DecodeString(53, 344, 15))
    End Function

    Public Shared Function GetString54() As String
        Return If(DecodedStrings(54), DecodeString(54, 359, 6))
    End Function

    Public Shared Function GetString55() As String
        Return If(DecodedStrings(55), DecodeString(55, 365, 11))
    End Function

    Public Shared Function GetString56() As String
        Return If(DecodedStrings(56), DecodeString(56, 376, 20))
    End Function

    Public Shared Function GetString57() As String
        Return If(DecodedStrings(57), DecodeString(57, 396, 14))
    End Function

    Public Shared Function GetString58() As String
        Return If(DecodedStrings(58), DecodeString(58, 410, 20))
    End Function

    Public Shared Function GetString59() As String
        Return If(DecodedStrings(59), DecodeString(59, 430, 14))
    End Function

    Public Shared Function GetString60() As String
        Return If(DecodedStrings(60), DecodeString(60, 444, 12))
    End Function

    Public Shared Function GetString61() As String
        Return If(DecodedStrings(61), DecodeString(61, 456, 8))
    End Function

    Public Shared Function GetString62() As String
        Return If(DecodedStrings(62), DecodeString(62, 464, 12))
    End Function

    Public Shared Function GetString63() As String
        Return If(DecodedStrings(63), DecodeString(63, 476, 6))
    End Function

    Public Shared Function GetString64() As String
        Return If(DecodedStrings(64), DecodeString(64, 482, 7))
    End Function

    Public Shared Function GetString65() As String
        Return If(DecodedStrings(65), DecodeString(65, 489, 10))
    End Function

    Public Shared Function GetString66() As String
        Return If(DecodedStrings(66), DecodeString(66, 499, 9))
    End Function

    Public Shared Function GetString67() As String
        Return If(DecodedStrings(67), DecodeString(67, 508, 7))
    End Function

    Public Shared Function GetString68() As String
        Return If(DecodedStrings(68), DecodeString(68, 515, 13))
    End Function

    Public Shared Function GetString69() As String
        Return If(DecodedStrings(69), DecodeString(69, 528, 7))
    End Function

    Public Shared Function GetString70() As String
        Return If(DecodedStrings(70), DecodeString(70, 535, 6))
    End Function

    Public Shared Function GetString71() As String
        Return If(DecodedStrings(71), DecodeString(71, 541, 14))
    End Function

    Public Shared Function GetString72() As String
        Return If(DecodedStrings(72), DecodeString(72, 555, 19))
    End Function

    Public Shared Function GetString73() As String
        Return If(DecodedStrings(73), DecodeString(73, 574, 12))
    End Function

    Public Shared Function GetString74() As String
        Return If(DecodedStrings(74), DecodeString(74, 586, 6))
    End Function

    Public Shared Function GetString75() As String
        Return If(DecodedStrings(75), DecodeString(75, 592, 6))
    End Function

    Public Shared Function GetString76() As String
        Return If(DecodedStrings(76), DecodeString(76, 598, 13))
    End Function

    Public Shared Function GetString77() As String
        Return If(DecodedStrings(77), DecodeString(77, 611, 17))
    End Function

    Public Shared Function GetString78() As String
        Return If(DecodedStrings(78), DecodeString(78, 628, 14))
    End Function

    Public Shared Function GetString79() As String
        Return If(DecodedStrings(79), DecodeString(79, 642, 11))
    End Function

    Public Shared Function GetString80() As String
        Return If(DecodedStrings(80), DecodeString(80, 653, 17))
    End Function

    Public Shared Function GetString81() As String
        Return If(DecodedStrings(81), DecodeString(81, 670, 9))
    End Function

    Public Shared Function GetString82() As String
        Return If(DecodedStrings(82), DecodeString(82, 679, 6))
    End Function

    Public Shared Function GetString83() As String
        Return If(DecodedStrings(83), DecodeString(83, 685, 3))
    End Function

    Public Shared Function GetString84() As String
        Return If(DecodedStrings(84), DecodeString(84, 688, 6))
    End Function

    Public Shared Function GetString85() As String
        Return If(DecodedStrings(85), DecodeString(85, 694, 6))
    End Function

    Public Shared Function GetString86() As String
        Return If(DecodedStrings(86), DecodeString(86, 700, 10))
    End Function

    Public Shared Function GetString87() As String
        Return If(DecodedStrings(87), DecodeString(87, 710, 11))
    End Function

    Public Shared Function GetString88() As String
        Return If(DecodedStrings(88), DecodeString(88, 721, 10))
    End Function

    Public Shared Function GetString89() As String
        Return If(DecodedStrings(89), DecodeString(89, 731, 10))
    End Function

    Public Shared Function GetString90() As String
        Return If(DecodedStrings(90), DecodeString(90, 741, 16))
    End Function

    ''' <summary>
    ''' At 30 bytes this is one of the longer slices, so entry 92 begins at 787 = 757 + 30.
    ''' </summary>
    Public Shared Function GetString91() As String
        Return If(DecodedStrings(91), DecodeString(91, 757, 30))
    End Function

    Public Shared Function GetString92() As String
        Return If(DecodedStrings(92), DecodeString(92, 787, 21))
    End Function

    Public Shared Function GetString93() As String
        Return If(DecodedStrings(93), DecodeString(93, 808, 22))
    End Function

    Public Shared Function GetString94() As String
        Return If(DecodedStrings(94), DecodeString(94, 830, 20))
    End Function

    Public Shared Function GetString95() As String
        Return If(DecodedStrings(95), DecodeString(95, 850, 21))
    End Function

    Public Shared Function GetString96() As String
        Return If(DecodedStrings(96), DecodeString(96, 871, 25))
    End Function

    Public Shared Function GetString97() As String
        Return If(DecodedStrings(97), DecodeString(97, 896, 18))
    End Function

    Public Shared Function GetString98() As String
        Return If(DecodedStrings(98), DecodeString(98, 914, 12))
    End Function

    Public Shared Function GetString99() As String
        Return If(DecodedStrings(99), DecodeString(99, 926, 11))
    End Function

    Public Shared Function GetString100() As String
        Return If(DecodedStrings(100), DecodeString(100, 937, 12))
    End Function

    Public Shared Function GetString101() As String
        Return If(DecodedStrings(101), DecodeString(101, 949, 17))
    End Function

    Public Shared Function GetString102() As String
        Return If(DecodedStrings(102), DecodeString(102, 966, 13))
    End Function

    Public Shared Function GetString103() As String
        Return If(DecodedStrings(103), DecodeString(103, 979, 31))
    End Function

    Public Shared Function GetString104() As String
        Return If(DecodedStrings(104), DecodeString(104, 1010, 1))
    End Function

    Public Shared Function GetString105() As String
        Return If(DecodedStrings(105), DecodeString(105, 1011, 17))
    End Function

    Public Shared Function GetString106() As String
        Return If(DecodedStrings(106), DecodeString(106, 1028, 7))
    End Function

    Public Shared Function GetString107() As String
        Return If(DecodedStrings(107), DecodeString(107, 1035, 5))
    End Function

    Public Shared Function GetString108() As String
        Return If(DecodedStrings(108), DecodeString(108, 1040, 24))
    End Function

    Public Shared Function GetString109() As String
        Return If(DecodedStrings(109), DecodeString(109, 1064, 10))
    End Function

    Public Shared Function GetString110() As String
        Return If(DecodedStrings(110), DecodeString(110, 1074, 11))
    End Function

    Public Shared Function GetString111() As String
        Return If(DecodedStrings(111), DecodeString(111, 1085, 10))
    End Function

    Public Shared Function GetString112() As String
        Return If(DecodedStrings(112), DecodeString(112, 1095, 15))
    End Function

    Public Shared Function GetString113() As String
        Return If(DecodedStrings(113), DecodeString(113, 1110, 15))
    End Function

    Public Shared Function GetString114() As String
        Return If(DecodedStrings(114), DecodeString(114, 1125, 14))
    End Function

    Public Shared Function GetString115() As String
        Return If(DecodedStrings(115), DecodeString(115, 1139, 19))
    End Function

    Public Shared Function GetString116() As String
        Return If(DecodedStrings(116), DecodeString(116, 1158, 7))
    End Function

    ''' <summary>
    ''' The longest slice: 59 bytes, from 1165 to 1223.
    ''' </summary>
    Public Shared Function GetString117() As String
        Return If(DecodedStrings(117), DecodeString(117, 1165, 59))
    End Function

    ''' <summary>
    ''' The last slice, one byte at 1224. Together the getters cover bytes 0 to 1224 of the table
    ''' with no gaps or overlaps.
    ''' </summary>
    Public Shared Function GetString118() As String
        Return If(DecodedStrings(118), DecodeString(118, 1224, 1))
    End Function

    ''' <summary>
    ''' Runs once, before the first access to any Shared member of this class, so every getter sees
    ''' the unmasked table. DecodeString relies on this step having already happened.
    ''' </summary>
    Shared Sub New()
        ' The bytes are stored masked. The loop below turns each one, according to its position,
        ' into the byte that DecodeString later reads.
        EncodedData = {250, 194, 203, 221, 219, 221, 201, 253, 208, 198, 214, 200, 195, 208, 233, 204, 217, 201, 215, 202, 209, 217, 200, 157, 225, 210, 222, 194, 150, 228, 209, 199, 227, 237, 196, 232, 236, 234, 224, 203, 237, 237, 244, 207, 231, 234, 225, 195, 245, 245, 236, 185, 208, 254, 241, 248, 211, 225, 249, 240, 250, 212, 251, 248, 136, 132, 174, 134, 128, 155, 162, 140, 143, 134, 172, 128, 132, 130, 136, 173, 159, 146, 159, 145, 138, 183, 153, 148, 149, 155, 132, 203, 180, 130, 128, 129, 165, 165, 155, 172, 186, 140, 185, 191, 176, 166, 174, 181, 149, 162, 176, 229, 153, 174, 170, 171, 187, 177, 168, 159, 167, 167, 164, 190, 184, 153, 177, 162, 100, 78, 95, 7, 0, 1, 96, 76, 64, 70, 76, 98, 83, 85, 86, 64, 84, 79, 108, 92, 70, 75, 111, 73, 75, 95, 85, 114, 67, 69, 70, 80, 100, 127, 40, 125, 107, 119, 120, 45, 113, 119, 121, 100, 60, 75, 101, 103, 127, 119, 46, 74, 106, 126, 114, 121, 115, 97, 116, 83, 99, 99, 96, 122, 4, 47, 13, 5, 11, 27, 9, 41, 7, 15, 5, 21, 3, 37, 17, 17, 14, 20, 22, 56, 14, 15, 16, 4, 51, 3, 0, 29, 15, 33, 17, 7, 46, 42, 38, 40, 2, 38, 63, 57, 0, 44, 56, 112, 1, 53, 43, 48, 42, 25, 55, 33, 24, 48, 50, 41, 20, 60, 62, 37, 21, 63, 49, 54, 193, 194, 220, 200, 194, 198, 207, 131, 235, 206, 193, 198, 195, 228, 204, 192, 217, 208, 209, 205, 223, 211, 213, 222, 241, 219, 213, 210, 221, 245, 219, 217, 238, 165, 193, 228, 239, 232, 233, 206, 234, 230, 227, 234, 196, 232, 232, 225, 171, 169, 170, 181, 171, 172, 168, 168, 164, 164, 168, 168, 167, 167, 165, 167, 219, 223, 217, 223, 223, 215, 222, 221, 208, 209, 210, 213, 212, 209, 214, 221, 201, 203, 203, 207, 202, 199, 203, 207, 166, 150, 136, 133, 180, 152, 140, 179, 165, 165, 188, 186, 167, 181, 169, 129, 163, 161, 165, 173, 247, 129, 171, 171, 174, 251, 139, 173, 167, 179, 185, 231, 145, 187, 181, 178, 189, 132, 160, 167, 67, 64, 77, 102, 91, 91, 2, 100, 79, 66, 71, 68, 101, 79, 65, 70, 81, 104, 76, 75, 87, 84, 89, 114, 71, 71, 115, 89, 83, 84, 95, 96, 100, 111, 109, 123, 98, 102, 98, 104, 44, 74, 109, 96, 97, 98, 71, 109, 127, 120, 115, 76, 112, 123, 121, 111, 126, 122, 126, 116, 90, 118, 118, 112, 6, 59, 26, 12, 24, 6, 9, 26, 50, 17, 5, 23, 15, 2, 19, 95, 56, 14, 12, 13, 17, 17, 63, 28, 28, 16, 21, 29, 53, 22, 26, 22, 47, 39, 10, 60, 58, 59, 35, 35, 115, 32, 36, 39, 102, 46, 41, 53, 53, 41, 44, 30, 44, 48, 41, 45, 16, 60, 40, 99, 19, 49, 50, 48, 201, 223, 219, 229, 207, 205, 201, 193, 147, 147, 142, 232, 203, 198, 195, 192, 246, 218, 218, 220, 210, 142, 140, 241, 211, 209, 213, 221, 133, 248, 214, 217, 227, 250, 253, 236, 174, 206, 226, 234, 238, 230, 186, 213, 227, 255, 240, 199, 245, 227, 215, 251, 242, 246, 237, 232, 247, 210, 254, 246, 250, 242, 216, 244, 136, 142, 132, 208, 192, 166, 129, 140, 133, 134, 172, 128, 132, 130, 136, 220, 182, 154, 154, 156, 146, 205, 171, 148, 150, 135, 152, 209, 176, 150, 151, 129, 165, 185, 242, 157, 171, 183, 184, 143, 173, 187, 151, 168, 162, 179, 130, 164, 185, 175, 183, 171, 157, 183, 185, 190, 185, 145, 191, 169, 131, 167, 167, 188, 78, 78, 125, 89, 93, 70, 72, 72, 2, 71, 79, 86, 72, 100, 76, 64, 89, 80, 122, 86, 70, 125, 93, 94, 89, 68, 81, 67, 82, 68, 118, 84, 105, 96, 127, 104, 124, 107, 127, 65, 99, 97, 101, 109, 50, 41, 42, 43, 86, 122, 122, 124, 114, 42, 79, 105, 107, 127, 117, 98, 80, 120, 122, 97, 35, 6, 24, 6, 28, 27, 56, 8, 26, 23, 64, 50, 18, 30, 8, 0, 9, 40, 12, 0, 18, 26, 92, 51, 19, 30, 21, 37, 19, 15, 0, 38, 62, 50, 36, 44, 61, 12, 57, 63, 48, 38, 46, 53, 18, 34, 60, 49, 9, 47, 33, 53, 59, 25, 51, 51, 38, 0, 36, 40, 58, 50, 24, 52, 200, 206, 196, 234, 219, 221, 222, 200, 204, 215, 244, 196, 222, 211, 247, 209, 195, 215, 221, 255, 209, 209, 200, 238, 198, 202, 220, 212, 241, 197, 219, 192, 250, 201, 231, 241, 200, 224, 226, 249, 196, 236, 238, 245, 213, 243, 253, 233, 255, 215, 249, 251, 251, 243, 218, 242, 252, 231, 222, 240, 251, 242, 210, 250, 132, 159, 187, 157, 151, 131, 137, 161, 131, 129, 133, 141, 174, 130, 141, 130, 146, 143, 190, 150, 144, 139, 175, 137, 139, 159, 149, 189, 151, 149, 145, 153, 154, 185, 173, 191, 167, 170, 187, 139, 173, 173, 180, 146, 178, 190, 168, 160, 152, 174, 172, 173, 177, 177, 143, 184, 166, 144, 165, 163, 164, 178, 186, 161, 108, 68, 70, 93, 125, 91, 85, 65, 71, 97, 85, 85, 82, 72, 74, 107, 95, 76, 122, 76, 74, 75, 83, 83, 118, 118, 124, 116, 98, 114, 118, 64, 126, 127, 103, 103, 79, 95, 92, 65, 91, 65, 117, 117, 114, 104, 106, 70, 91, 85, 91, 92, 82, 89, 115, 115, 102, 64, 100, 104, 122, 114, 82, 122, 24, 6, 60, 12, 22, 27, 33, 2, 16, 6, 64, 39, 9, 9, 16, 22, 84, 85, 86, 45, 22, 22, 15, 93, 20, 28, 30, 5, 86, 30, 7, 85, 43, 39, 58, 44, 47, 43, 53, 109, 43, 45, 51, 53, 39, 43, 40, 32, 62, 122, 7, 121, 55, 44, 124, 52, 60, 32, 36, 48, 58, 59, 49, 49, 138, 223, 199, 137, 242, 233, 195, 195, 214, 208, 252, 242, 210, 222, 200, 192, 255, 213, 204, 220, 204, 159, 232, 216, 202, 199, 144, 226, 194, 206, 216, 208, 170, 229, 233, 228, 235, 161, 162, 163, 214, 230, 248, 245, 166, 212, 240, 252, 246, 254, 218, 236, 234, 235, 243, 243, 209, 223, 223, 194, 211, 246, 247, 225, 131, 157, 141, 185, 143, 136, 137, 161, 131, 154, 133, 147, 165, 136, 136, 137, 159, 152, 140, 144, 145, 145, 159, 148, 136, 154, 157, 157, 159, 132, 128, 128, 186, 175, 169, 189, 171, 168, 160, 174, 173, 173, 180, 179, 169, 171, 180, 164, 179, 181, 172, 170, 191, 169, 185, 191, 179, 176, 187, 182, 164, 184, 161, 187, 78, 66, 69, 72, 73, 74, 109, 76, 96, 65, 17, 19, 21, 115, 76, 64, 26, 88, 77, 75, 76, 90, 82, 73, 18, 64, 68, 72, 90, 82, 20, 92, 121, 43, 101, 102, 106, 102, 106, 100, 103, 103, 46, 33, 66, 104, 36, 124, 117, 110, 56, 110, 127, 113, 104, 61, 102, 124, 48, 98, 119, 97, 113, 53, 25, 3, 9, 7, 9, 10, 31, 82, 82}
        For i As Integer = 0 To EncodedData.Length - 1
            ' The mask depends on position: the byte at index i becomes the stored value Xor i Xor
            ' 170. The And 255 keeps the Integer result in byte range once i passes 255. For
            ' example, a stored 0 at i = 300 gives 0 Xor 300 Xor 170 = 390, and 390 And 255 = 134,
            ' whereas CByte(390) would throw an OverflowException. Applying this step a second
            ' time restores the stored values, so the loop must run exactly once.
            EncodedData(i) = CByte((EncodedData(i) Xor i Xor 170) And 255)
        Next
    End Sub

End Class
End Namespace
