' Builds a set of module-level two-column string tables and imports one file into the active
' document, choosing the import path from the file's extension. Every table row pairs a UiStrings
' value with UiStrings.Bx() in column 1. All tables are built once, when the module is first
' accessed. ImportPriceFile first runs its preparation steps: it calls layerleriekle, sets
' SecilenBirimFiyatKitabi if it is unset, and sets three late-bound properties. It then sniffs the
' file's encoding and hands off to ImportLayers for the XML branch or to ImportCoordinates for the
' other two cases.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports Localization

Namespace App.Symbols
    Partial Module EntityExporter
        ''' <summary>
        ''' Module-level field, so one value is shared by every caller in the process; it starts as
        ''' False.
        ''' </summary>
        Public UseAlternateFormat As Boolean
        ''' <summary>
        ''' Starts as Nothing, unlike the initialised tables below, so a reader must assign it
        ''' before indexing.
        ''' </summary>
        Public ItemTable As String(,)
        Public StatusText As String
        Public IsRunning As Boolean
        ''' <summary>
        ''' Created with the module, so it is an empty list rather than Nothing before anything is
        ''' added.
        ''' </summary>
        Public RegisteredHandlers As New List(Of BlockRecord)

        ''' <summary>
        ''' Rows are read as (row, column), for example BaseItemMap(1, 0) is Hf() and BaseItemMap(1,
        ''' 1) is Bx(). GetLength(0) gives the 5 rows here.
        ''' </summary>
        Public BaseItemMap As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.Hf(), UiStrings.Bx()}, {UiStrings.HE(), UiStrings.Bx()},
            {UiStrings.bap(), UiStrings.Bx()}, {UiStrings.baQ(), UiStrings.Bx()}}

        Public MainItemMap As String(,) = {
            {UiStrings.baq(), UiStrings.Bx()}, {UiStrings.baR(), UiStrings.Bx()}, {UiStrings.bar(), UiStrings.Bx()},
            {UiStrings.baS(), UiStrings.Bx()}, {UiStrings.bas(), UiStrings.Bx()}, {UiStrings.baT(), UiStrings.Bx()},
            {UiStrings.bat(), UiStrings.Bx()}, {UiStrings.baU(), UiStrings.Bx()}, {UiStrings.aLA(), UiStrings.Bx()},
            {UiStrings.bau(), UiStrings.Bx()}, {UiStrings.baV(), UiStrings.Bx()}, {UiStrings.bav(), UiStrings.Bx()},
            {UiStrings.baW(), UiStrings.Bx()}, {UiStrings.baw(), UiStrings.Bx()}, {UiStrings.baX(), UiStrings.Bx()},
            {UiStrings.bax(), UiStrings.Bx()}, {UiStrings.BTe(), UiStrings.Bx()}, {UiStrings.baY(), UiStrings.Bx()},
            {UiStrings.bay(), UiStrings.Bx()}, {UiStrings.baZ(), UiStrings.Bx()}, {UiStrings.baz(), UiStrings.Bx()},
            {UiStrings.bBA(), UiStrings.Bx()}, {UiStrings.bBa(), UiStrings.Bx()}, {UiStrings.bBB(), UiStrings.Bx()},
            {UiStrings.bBb(), UiStrings.Bx()}, {UiStrings.bBC(), UiStrings.Bx()}, {UiStrings.bBc(), UiStrings.Bx()},
            {UiStrings.bBD(), UiStrings.Bx()}, {UiStrings.bBd(), UiStrings.Bx()}}

        ''' <summary>
        ''' Its first 16 rows, baR through bay, reappear in the same order as rows 17 to 32 of
        ''' ExtendedItemMap, so editing one list without the other makes them diverge.
        ''' </summary>
        Public SecondaryItemMap As String(,) = {
            {UiStrings.baR(), UiStrings.Bx()}, {UiStrings.bBE(), UiStrings.Bx()}, {UiStrings.bBe(), UiStrings.Bx()},
            {UiStrings.bBF(), UiStrings.Bx()}, {UiStrings.bBf(), UiStrings.Bx()}, {UiStrings.bBG(), UiStrings.Bx()},
            {UiStrings.bBg(), UiStrings.Bx()}, {UiStrings.bBH(), UiStrings.Bx()}, {UiStrings.SH(), UiStrings.Bx()},
            {UiStrings.bBh(), UiStrings.Bx()}, {UiStrings.Sn(), UiStrings.Bx()}, {UiStrings.qX(), UiStrings.Bx()},
            {UiStrings.bBI(), UiStrings.Bx()}, {UiStrings.bBi(), UiStrings.Bx()}, {UiStrings.bBJ(), UiStrings.Bx()},
            {UiStrings.bay(), UiStrings.Bx()}, {UiStrings.bBj(), UiStrings.Bx()}, {UiStrings.bBK(), UiStrings.Bx()},
            {UiStrings.bBk(), UiStrings.Bx()}, {UiStrings.bBL(), UiStrings.Bx()}, {UiStrings.bBl(), UiStrings.Bx()},
            {UiStrings.bBM(), UiStrings.Bx()}}

        ''' <summary>
        ''' Keys repeat inside this table: bBf is at rows 0 and 20, bBJ at 9 and 30, and bay at 11
        ''' and 31. Code scanning column 0 must therefore expect more than one hit for these keys.
        ''' </summary>
        Public ExtendedItemMap As String(,) = {
            {UiStrings.bBf(), UiStrings.Bx()}, {UiStrings.bBm(), UiStrings.Bx()}, {UiStrings.bBN(), UiStrings.Bx()},
            {UiStrings.bBn(), UiStrings.Bx()}, {UiStrings.bBO(), UiStrings.Bx()}, {UiStrings.bBo(), UiStrings.Bx()},
            {UiStrings.bBP(), UiStrings.Bx()}, {UiStrings.bBp(), UiStrings.Bx()}, {UiStrings.bBQ(), UiStrings.Bx()},
            {UiStrings.bBJ(), UiStrings.Bx()}, {UiStrings.bBq(), UiStrings.Bx()}, {UiStrings.bay(), UiStrings.Bx()},
            {UiStrings.bBR(), UiStrings.Bx()}, {UiStrings.bBr(), UiStrings.Bx()}, {UiStrings.bBS(), UiStrings.Bx()},
            {UiStrings.bBs(), UiStrings.Bx()}, {UiStrings.baR(), UiStrings.Bx()}, {UiStrings.bBE(), UiStrings.Bx()},
            {UiStrings.bBe(), UiStrings.Bx()}, {UiStrings.bBF(), UiStrings.Bx()}, {UiStrings.bBf(), UiStrings.Bx()},
            {UiStrings.bBG(), UiStrings.Bx()}, {UiStrings.bBg(), UiStrings.Bx()}, {UiStrings.bBH(), UiStrings.Bx()},
            {UiStrings.SH(), UiStrings.Bx()}, {UiStrings.bBh(), UiStrings.Bx()}, {UiStrings.Sn(), UiStrings.Bx()},
            {UiStrings.qX(), UiStrings.Bx()}, {UiStrings.bBI(), UiStrings.Bx()}, {UiStrings.bBi(), UiStrings.Bx()},
            {UiStrings.bBJ(), UiStrings.Bx()}, {UiStrings.bay(), UiStrings.Bx()}}

        Public ShortItemMap As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.bBT(), UiStrings.Bx()}, {UiStrings.bBt(), UiStrings.Bx()},
            {UiStrings.bBU(), UiStrings.Bx()}, {UiStrings.baQ(), UiStrings.Bx()}, {UiStrings.Hf(), UiStrings.Bx()},
            {UiStrings.Ne(), UiStrings.Bx()}, {UiStrings.bBu(), UiStrings.Bx()}, {UiStrings.bBV(), UiStrings.Bx()},
            {UiStrings.bBv(), UiStrings.Bx()}, {UiStrings.bBW(), UiStrings.Bx()}, {UiStrings.bBw(), UiStrings.Bx()}}

        ''' <summary>
        ''' Shares aLl, Hf and HE with BaseItemMap but puts bBX third and HE last, so row positions
        ''' differ between the two tables.
        ''' </summary>
        Public CompactItemMap As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.Hf(), UiStrings.Bx()}, {UiStrings.bBX(), UiStrings.Bx()},
            {UiStrings.HE(), UiStrings.Bx()}}

        ''' <summary>
        ''' FiveItemMap repeats the first five rows of this table, aLl through Ne, in the same
        ''' order.
        ''' </summary>
        Public LookupTableD As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.aLL(), UiStrings.Bx()}, {UiStrings.alQ(), UiStrings.Bx()},
            {UiStrings.Hf(), UiStrings.Bx()}, {UiStrings.Ne(), UiStrings.Bx()}, {UiStrings.aLN(), UiStrings.Bx()},
            {UiStrings.bBx(), UiStrings.Bx()}}

        ''' <summary>
        ''' ColorTranslations holds exactly the same single row, so both tables give GetLength(0) =
        ''' 1.
        ''' </summary>
        Public SingleItemMap As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}}

        ''' <summary>
        ''' PairedItemMap, LookupTable and ExtraPairedItemMap each hold aLl at row 0 followed by one
        ''' different second row.
        ''' </summary>
        Public PairedItemMap As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.bBY(), UiStrings.Bx()}}

        Public LookupTable As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.bBy(), UiStrings.Bx()}}

        Public ExtraPairedItemMap As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.bBZ(), UiStrings.Bx()}}

        Public ColorTranslations As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}}

        ''' <summary>
        ''' Equals BaseItemMap with its bap row removed, giving 4 rows instead of 5.
        ''' </summary>
        Public QuadItemMap As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.Hf(), UiStrings.Bx()}, {UiStrings.HE(), UiStrings.Bx()},
            {UiStrings.baQ(), UiStrings.Bx()}}

        Public AliasTable As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.bBT(), UiStrings.Bx()}, {UiStrings.bBt(), UiStrings.Bx()},
            {UiStrings.Ne(), UiStrings.Bx()}, {UiStrings.baQ(), UiStrings.Bx()}, {UiStrings.bBz(), UiStrings.Bx()},
            {UiStrings.bBX(), UiStrings.Bx()}, {UiStrings.bbA(), UiStrings.Bx()}}

        Public LookupTableH As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.bba(), UiStrings.Bx()}, {UiStrings.bbB(), UiStrings.Bx()},
            {UiStrings.bBT(), UiStrings.Bx()}, {UiStrings.bbb(), UiStrings.Bx()}, {UiStrings.bbC(), UiStrings.Bx()},
            {UiStrings.bbc(), UiStrings.Bx()}, {UiStrings.bbD(), UiStrings.Bx()}, {UiStrings.bbd(), UiStrings.Bx()},
            {UiStrings.bbE(), UiStrings.Bx()}, {UiStrings.bbe(), UiStrings.Bx()}, {UiStrings.bbF(), UiStrings.Bx()}}

        Public FiveItemMap As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.aLL(), UiStrings.Bx()}, {UiStrings.alQ(), UiStrings.Bx()},
            {UiStrings.Hf(), UiStrings.Bx()}, {UiStrings.Ne(), UiStrings.Bx()}}

        Public LookupTableI As String(,) = {
            {UiStrings.bbf(), UiStrings.Bx()}, {UiStrings.bbG(), UiStrings.Bx()}, {UiStrings.bbg(), UiStrings.Bx()},
            {UiStrings.bbH(), UiStrings.Bx()}, {UiStrings.bBf(), UiStrings.Bx()}, {UiStrings.avE(), UiStrings.Bx()},
            {UiStrings.bbh(), UiStrings.Bx()}, {UiStrings.bBJ(), UiStrings.Bx()}, {UiStrings.bay(), UiStrings.Bx()},
            {UiStrings.bbI(), UiStrings.Bx()}, {UiStrings.bbi(), UiStrings.Bx()}, {UiStrings.bbJ(), UiStrings.Bx()}}

        ''' <summary>
        ''' Matches ExtendedItemMap's first 16 rows except that bbj is inserted at index 13 and bbK
        ''' at index 16, giving 18 rows.
        ''' </summary>
        Public EighteenItemMap As String(,) = {
            {UiStrings.bBf(), UiStrings.Bx()}, {UiStrings.bBm(), UiStrings.Bx()}, {UiStrings.bBN(), UiStrings.Bx()},
            {UiStrings.bBn(), UiStrings.Bx()}, {UiStrings.bBO(), UiStrings.Bx()}, {UiStrings.bBo(), UiStrings.Bx()},
            {UiStrings.bBP(), UiStrings.Bx()}, {UiStrings.bBp(), UiStrings.Bx()}, {UiStrings.bBQ(), UiStrings.Bx()},
            {UiStrings.bBJ(), UiStrings.Bx()}, {UiStrings.bBq(), UiStrings.Bx()}, {UiStrings.bay(), UiStrings.Bx()},
            {UiStrings.bBR(), UiStrings.Bx()}, {UiStrings.bbj(), UiStrings.Bx()}, {UiStrings.bBr(), UiStrings.Bx()},
            {UiStrings.bBS(), UiStrings.Bx()}, {UiStrings.bbK(), UiStrings.Bx()}, {UiStrings.bBs(), UiStrings.Bx()}}

        ''' <summary>
        ''' Unlike most tables here, the aLl row is not first. It sits at index 12, after twelve
        ''' rows that begin with bbk.
        ''' </summary>
        Public LargeItemMap As String(,) = {
            {UiStrings.bbk(), UiStrings.Bx()}, {UiStrings.bbL(), UiStrings.Bx()}, {UiStrings.bbl(), UiStrings.Bx()},
            {UiStrings.bbM(), UiStrings.Bx()}, {UiStrings.bbm(), UiStrings.Bx()}, {UiStrings.bbN(), UiStrings.Bx()},
            {UiStrings.bbn(), UiStrings.Bx()}, {UiStrings.bbO(), UiStrings.Bx()}, {UiStrings.bbo(), UiStrings.Bx()},
            {UiStrings.bbP(), UiStrings.Bx()}, {UiStrings.bbp(), UiStrings.Bx()}, {UiStrings.bbQ(), UiStrings.Bx()},
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.bbq(), UiStrings.Bx()}, {UiStrings.bbR(), UiStrings.Bx()},
            {UiStrings.bbr(), UiStrings.Bx()}, {UiStrings.bbS(), UiStrings.Bx()}, {UiStrings.bbs(), UiStrings.Bx()},
            {UiStrings.bbT(), UiStrings.Bx()}, {UiStrings.bbt(), UiStrings.Bx()}, {UiStrings.bbU(), UiStrings.Bx()},
            {UiStrings.bbu(), UiStrings.Bx()}, {UiStrings.bbV(), UiStrings.Bx()}, {UiStrings.bbv(), UiStrings.Bx()},
            {UiStrings.bbW(), UiStrings.Bx()}, {UiStrings.bbw(), UiStrings.Bx()}, {UiStrings.bbX(), UiStrings.Bx()},
            {UiStrings.bbx(), UiStrings.Bx()}, {UiStrings.bbY(), UiStrings.Bx()}, {UiStrings.bby(), UiStrings.Bx()},
            {UiStrings.bbZ(), UiStrings.Bx()}}

        Public LargestItemMap As String(,) = {
            {UiStrings.aLl(), UiStrings.Bx()}, {UiStrings.bbV(), UiStrings.Bx()}, {UiStrings.bbz(), UiStrings.Bx()},
            {UiStrings.bBY(), UiStrings.Bx()}, {UiStrings.bCA(), UiStrings.Bx()}, {UiStrings.bCa(), UiStrings.Bx()},
            {UiStrings.bbN(), UiStrings.Bx()}, {UiStrings.bbn(), UiStrings.Bx()}, {UiStrings.BzG(), UiStrings.Bx()},
            {UiStrings.bCB(), UiStrings.Bx()}, {UiStrings.bCb(), UiStrings.Bx()}, {UiStrings.bCC(), UiStrings.Bx()},
            {UiStrings.bCc(), UiStrings.Bx()}, {UiStrings.bBv(), UiStrings.Bx()}, {UiStrings.bCD(), UiStrings.Bx()},
            {UiStrings.bCd(), UiStrings.Bx()}, {UiStrings.bBV(), UiStrings.Bx()}, {UiStrings.bCE(), UiStrings.Bx()},
            {UiStrings.bCe(), UiStrings.Bx()}, {UiStrings.bCF(), UiStrings.Bx()}, {UiStrings.bbm(), UiStrings.Bx()},
            {UiStrings.bbO(), UiStrings.Bx()}, {UiStrings.bCf(), UiStrings.Bx()}, {UiStrings.bCG(), UiStrings.Bx()},
            {UiStrings.bbR(), UiStrings.Bx()}, {UiStrings.bbq(), UiStrings.Bx()}, {UiStrings.bCg(), UiStrings.Bx()},
            {UiStrings.bCH(), UiStrings.Bx()}, {UiStrings.bbs(), UiStrings.Bx()}, {UiStrings.bCh(), UiStrings.Bx()},
            {UiStrings.bCI(), UiStrings.Bx()}, {UiStrings.bCi(), UiStrings.Bx()}, {UiStrings.bCJ(), UiStrings.Bx()},
            {UiStrings.bCj(), UiStrings.Bx()}, {UiStrings.bCK(), UiStrings.Bx()}, {UiStrings.bCk(), UiStrings.Bx()},
            {UiStrings.bbT(), UiStrings.Bx()}, {UiStrings.bbt(), UiStrings.Bx()}, {UiStrings.bbU(), UiStrings.Bx()},
            {UiStrings.bCL(), UiStrings.Bx()}, {UiStrings.bbu(), UiStrings.Bx()}, {UiStrings.bCl(), UiStrings.Bx()},
            {UiStrings.bCM(), UiStrings.Bx()}, {UiStrings.bCm(), UiStrings.Bx()}, {UiStrings.bCN(), UiStrings.Bx()},
            {UiStrings.bCn(), UiStrings.Bx()}, {UiStrings.bCO(), UiStrings.Bx()}}

        ''' <summary>
        ''' The preparation steps run before the extension is checked. So a file with an extension
        ''' matching no Case still triggers them, then returns without importing. firstValue and
        ''' secondValue are forwarded unchanged to whichever import runs. Only the XML branch
        ''' receives progress.
        ''' </summary>
        Public Sub ImportPriceFile(fileName As String, firstValue As Integer, secondValue As Integer, progress As ProgressBar)
            Planlama.classplanlama.layerleriekle()
            ' The assignment below happens only when no value is set, so a value chosen earlier is
            ' kept across calls.
            If Planlama.classplanlama.SecilenBirimFiyatKitabi Is Nothing Then
                Planlama.classplanlama.SecilenBirimFiyatKitabi = Planlama.classplanlama.bf_tedas_2021
                ' A late-bound call resolved by name at run time. A missing member surfaces as an
                ' exception here, not at compile time.
                CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, UiStrings.Da(), CallType.Method)
            End If
            ' Each of these three lines fetches the same property afresh and then sets a different
            ' member on the result to HesaplaTipi.Otomatik.
            CallByName(CallByName(ObjLib.DocumentHost.ActiveMainform1, UiStrings.gF(), CallType.Get), UiStrings.amT(), CallType.Let, ObjLib.HesaplaTipi.Otomatik)
            CallByName(CallByName(ObjLib.DocumentHost.ActiveMainform1, UiStrings.gF(), CallType.Get), UiStrings.amt(), CallType.Let, ObjLib.HesaplaTipi.Otomatik)
            CallByName(CallByName(ObjLib.DocumentHost.ActiveMainform1, UiStrings.gF(), CallType.Get), UiStrings.amU(), CallType.Let, ObjLib.HesaplaTipi.Otomatik)

            ' Code page 1254 is the default. UTF-8 is used only when the sniff below finds the
            ' marker string.
            Dim fileEncoding As Encoding = Encoding.GetEncoding(1254)
            ' The whole file is read once just for this check, before the extension is examined.
            ' So a missing or unreadable file throws here for every extension.
            If My.Computer.FileSystem.ReadAllText(fileName, Encoding.GetEncoding(1254)).Contains(UiStrings.gc()) Then
                fileEncoding = Encoding.UTF8
            End If

            ' The extension is lowercased, and it includes the leading dot, so each Case value
            ' must be lowercase with a dot to match.
            Dim extension As String = Path.GetExtension(fileName).ToLower()
            Select Case extension
                Case UiStrings.BmA()
                    ' Only this branch uses the detected fileEncoding. The ImportCoordinates
                    ' branches receive just the file name.
                    Dim document As New XmlDocument()
                    ' With no resolver, references to external resources such as DTDs or entities
                    ' in the file are not fetched while loading.
                    document.XmlResolver = Nothing
                    ' The Using block closes the file before ImportLayers runs, so that method
                    ' works only on the in-memory document.
                    Using reader As New StreamReader(fileName, fileEncoding)
                        document.Load(reader)
                    End Using
                    ' fileName is passed along even though the content is already parsed.
                    ImportLayers(document, fileName, firstValue, secondValue, progress)
                ' This branch and the next one make the same call with the same arguments. So
                ' together the three extension values all lead to ImportCoordinates.
                Case UiStrings.bCo()
                    ImportCoordinates(fileName, firstValue, secondValue)
                Case UiStrings.bCP(), UiStrings.bCp()
                    ImportCoordinates(fileName, firstValue, secondValue)
            End Select
        End Sub
    End Module
End Namespace
