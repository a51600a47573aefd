Imports ProjectText

Namespace EnhProfil
Partial Public Class EnhTab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Formats the first sheet of a new Excel instance as a pole table and then leaves the instance
    ''' to the user. direksay sets how far down the border block reaches: two rows per pole, less
    ''' one, plus a fixed offset of five. Every member is reached late-bound through CallByName, so
    ''' a wrong member or argument count shows up only at run time. Any such exception from Excel is
    ''' not caught here and goes to the caller.
    ''' </summary>
    Public Sub excel_ayarla_direl_listesi(direksay As Integer)
        ' xlapp is typed Object, so the compiler checks none of the member names or argument
        ' counts passed to CallByName below. It is the only reference the method keeps to the
        ' application. Every range choice, every read of target and the final visible step go
        ' through it or through the sheet taken from it. It is cleared only on the last line, so
        ' the application stays reachable for the whole method.
        Dim xlapp As Object
        ' CreateObject starts an automation instance. Its second argument is the server name. If
        ' the instance cannot be created, the call throws and nothing below runs.
        xlapp = CreateObject(TextResources.dz(), TextResources.dK())
        ' xlsheet is the sheet from which every range is picked, through its Eg, Eb, TT and ER
        ' members. Alignment and border values are not written to the ranges it returns. They go
        ' to objects read back through xlapp's Ed, and only the column widths go straight to a
        ' range. A range picked on xlsheet is formatted only if the ED call that follows makes it
        ' the one Ed returns.
        Dim xlsheet As Object
        ' Item 1 is the first sheet, because Excel collections count from 1. This chain needs the
        ' instance to already hold at least one sheet at this point.
        xlsheet = CallByName(CallByName(CallByName(xlapp, TextResources.EA(), CallType.Get), TextResources.Ea(), CallType.Get), TextResources.EB(), CallType.Get)(1)
        ' target is reused for every block and is cleared after each one, so no block reads
        ' another block's object.
        Dim target As Object

        ' The sheet's Eb member is called here with EC, and whatever it returns is dropped, so
        ' only the call's own effect matters. Later lines use the same Eb member with range names
        ' or with two ER cells, each time followed by an ED call on the result.
        CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.EC())

        ' Each block below follows one pattern. A range is chosen on the sheet, the current
        ' selection is read back from the application into target, and the settings go to that
        ' object. The settings therefore land on whatever was chosen last, so each block must stay
        ' after its choosing call.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.TP()), TextResources.ED(), CallType.Method)
        ' target must be read after the ED call on the line above. Reading it first would give the
        ' object that was current before TP was picked, and the values below would land there
        ' instead. Most blocks write EM, Em, EN, En, EO, Eo, EP, Ep and EQ in this order, and a
        ' block that leaves one out keeps whatever that range already held for it.
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        ' -4108 and -4107 are Excel's center and bottom alignment constants.
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        ' En and Eo get 0, and EO and EP get False, in every block of this method. Only EM, Em, EN
        ' and EQ vary, so comparing those four shows how one range's block differs from another's.
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        ' -5002 is Excel's context reading-order constant. Every block sets it, so all ranges
        ' share the same value.
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        ' EQ is False in every block whose range is picked through Eg. It first turns True on the
        ' TR block further down. For each range, the last block that writes EQ decides which value
        ' stays.
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        ' Setting target to Nothing ends only this reference. The COM wrapper is freed when the
        ' runtime collects it.
        target = Nothing

        ' This block sets -4152, Excel's right alignment. It leaves out the -4107 setting, so that
        ' setting keeps its current value on this range.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.Tp()), TextResources.ED(), CallType.Method)
        ' A fresh read replaces the TP object in target. Because Tp was picked on the line above,
        ' the eight values that follow reach Tp and not TP.
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4152)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' SI is picked through Eg like TP and gets the same nine values. No later block picks TP
        ' or SI again, so these are the values that remain on both.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.SI()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' TQ repeats the TP pattern exactly: EM -4108, Em -4107, EN False and EQ False. No later
        ' block picks TQ, so this block alone decides its alignment.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.TQ()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' SK takes -4152 together with Em -4107, unlike Tp, which took -4152 with no Em value at
        ' all. SK is not picked again for alignment. Only its width is written later, and that
        ' width line writes none of these nine values.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.SK()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4152)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' Sk gets exactly the SK values, so the two ranges agree on all nine settings. Sk also
        ' gets a width of 7.71 near the end.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.Sk()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4152)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' SL, and Sl in the next block, use the TP pattern again. Neither range is picked later,
        ' so these values remain.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.SL()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' Sl gets the same nine values as SL, so the two ranges end alike.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.Sl()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' Tq closes the run of ranges picked through Eg. From the next block on, ranges are picked
        ' through Eb or TT, and the column widths near the end are the only later lines that use
        ' Eg.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.Tq()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' From this block on, several ranges take True instead of False for the last setting.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.TR()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        ' This first TR block sets EM but writes no Em value, so TR keeps its earlier Em until the
        ' second TR block, after the header steps, sets -4107. That second block also sets EQ to
        ' False, so TR ends with EM -4108, Em -4107, EN False and EQ False.
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.Tr()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        ' Tr, like TR, gets no Em value here. The block after it acts on the same Tr object
        ' without a new pick and supplies Em -4107, so Tr ends with a value for both EM and Em.
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        ' No new range is chosen here, so this block acts on the range picked just above and its
        ' values replace those set there. -4131 is Excel's left alignment, and that is the value
        ' that stays on this range.
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4131)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.TS()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        ' TS gets EM -4108, Em -4107 and EQ True. The follow-up block below writes the same eight
        ' other values and changes only EM, from -4108 to -4131, so for TS only that one write has
        ' any effect. No later block picks TS.
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        ' This block acts on the same range as the block above and replaces its values, ending
        ' with -4131 (left).
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4131)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.Ts()), TextResources.ED(), CallType.Method)
        ' Ts follows TS exactly, including the follow-up that turns EM from -4108 into -4131. Ts
        ' is not picked again, so it ends with EM -4131, Em -4107, EN False and EQ True.
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        ' This block acts on the same range as the block above and replaces its values, ending
        ' with -4131 (left).
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4131)
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        ' Three blocks in a row act on this range with no new selection between them. Each block
        ' replaces the values of the one before, so the last block decides the final state.
        CallByName(CallByName(xlsheet, TextResources.TT(), CallType.Get, TextResources.Tt()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        ' Counting this one, four reads of target act on Tt before TU is picked: this block and
        ' the three that follow it. This first one writes no EM or Em value, only the flags, with
        ' EN True. EN is True in all four, so Tt keeps EN True whichever of them runs last.
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        ' The second Tt block adds Em -4108. The third and fourth blocks write -4108 to Em as
        ' well, so Em on Tt is -4108 after each of them.
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        ' 1 is Excel's general horizontal alignment. The next block acts on the same range and
        ' sets -4108 in its place.
        CallByName(target, TextResources.EM(), CallType.Let, 1)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' These are the final values for this range: -4108 for both alignment settings, and the
        ' True flag kept.
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' As above, three blocks share one range. The last one, with -4108, decides the first
        ' alignment value.
        CallByName(CallByName(xlsheet, TextResources.TT(), CallType.Get, TextResources.TU()), TextResources.ED(), CallType.Method)
        ' None of the three TU blocks writes Em, so TU keeps whatever Em value it already had. The
        ' first block writes only flags with EN True, the second adds EM 1, and the third replaces
        ' that with -4108.
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, 1)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' Tu, El, ES, TV, Tv, TW, Tw, TX, Tx and TY are all chosen again further down, with False
        ' as the last value. Those later blocks run after this one, so their settings are the ones
        ' that remain.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.Tu()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        ' Tu, El and ES get EM -4108 with no Em value and EQ True in this first pass. The second
        ' pass near the end adds Em -4108 and sets EQ to False for all three.
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.El()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        ' For El, this block leaves EM -4108, no Em, EN True and EQ True. After its second-pass
        ' block, El holds EM -4108, Em -4108, EN True and EQ False, and it also receives the Eq
        ' call.
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        ' ES ends this pass with the same four varying values as Tu and El: EM -4108, no Em, EN
        ' True and EQ True.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.ES()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.TV()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        ' TV, Tv and TW get Em -4108 in this first pass. Tu, El, ES, Tw, TX, Tx and TY get no Em
        ' value until the second pass.
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.Tv()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.TW()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.Tw()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        ' From Tw on, the first pass again leaves out Em. Tw, TX, Tx and TY each get EM -4108, EN
        ' True and EQ True here.
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.TX()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.Tx()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.TY()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        ' TY is the last range of the first pass. The next line picks the border range through Eb
        ' with two ER cells instead of a name, and from then on Ed returns that border range.
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, True)
        target = Nothing

        ' The border range runs from the top-left cell to row direksay * 2 - 1 + 5, column 22.
        ' With 10 poles that is row 24, with 1 pole row 6, and with 0 poles row 4. A count of -2
        ' or less gives row 0 or below, and Excel rejects it with an error. A row past the sheet's
        ' last row also fails.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, CallByName(xlsheet, TextResources.ER(), CallType.Get, 1, 1), CallByName(xlsheet, TextResources.ER(), CallType.Get, direksay * 2 - 1 + 5, 22)), TextResources.ED(), CallType.Method)
        ' Border indexes 5 and 6 are Excel's two diagonal lines. -4142 is Excel's none constant,
        ' so both diagonals are cleared.
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 5), TextResources.Eu(), CallType.Let, -4142)
        ' Index 6 gets only Eu, like index 5, so the diagonals receive no EV, Ev or EW value. Each
        ' line fetches its border object from a fresh Ed read, so all of them act on the range
        ' picked by the direksay line.
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 6), TextResources.Eu(), CallType.Let, -4142)
        ' Indexes 7 to 12 are the left, top, bottom and right edges, then the inside vertical and
        ' inside horizontal lines. Each one gets 1 (continuous), two zeros, and 2 (thin).
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 7)
        ' target holds the index 7 border object, so the four values below go to it without
        ' fetching it again. Eu 1 comes first, and the EV, Ev and EW values follow on that same
        ' object.
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        ' EW gets 2 here and for each index through 12. The six groups differ only in the index
        ' passed to EU, so changing one line style means changing all six groups alike.
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing
        ' Clearing target on the line above drops the index 7 border object. This line takes index
        ' 8 from a new Ed read, which still returns the border range because nothing was picked in
        ' between.
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 8)
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 9)
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 10)
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing
        ' When direksay is 0 or more, the border range is at least four rows by 22 columns, so
        ' both inside indexes, 11 and 12, have lines between cells to draw. With direksay 0 the
        ' range is rows 1 to 4.
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 11)
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 12)
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing

        ' Ty is picked, but no target read follows. The width lines below address their ranges
        ' directly through Eg and Eh, so this pick only changes what Ed would return until ta is
        ' picked.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.Ty()), TextResources.ED(), CallType.Method)
        ' These are the table's column widths. They go straight to each range, with no selection
        ' step.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.SN()), TextResources.Eh(), CallType.Let, 23.71)
        ' Each Eh write replaces any earlier width on the same range, so when a range appears
        ' twice the later line decides. TZ and tA both get 11.29, and Oh and EI both get 8.14.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.TZ()), TextResources.Eh(), CallType.Let, 11.29)
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.Tz()), TextResources.Eh(), CallType.Let, 17.71)
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.tA()), TextResources.Eh(), CallType.Let, 11.29)
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.SG()), TextResources.Eh(), CallType.Let, 11.43)
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.Sf()), TextResources.Eh(), CallType.Let, 6.14)
        ' SG was set to 11.43 two lines up. This later value, 10.57, is the width that stays.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.SG()), TextResources.Eh(), CallType.Let, 10.57)
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.OI()), TextResources.Eh(), CallType.Let, 7.14)
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.Oh()), TextResources.Eh(), CallType.Let, 8.14)
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.EI()), TextResources.Eh(), CallType.Let, 8.14)

        ' ta and tB get the values the second pass gives its ranges: -4108 for EM and Em, EN True
        ' and EQ False. Unlike those ranges, they get no Eq call after their block.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.ta()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' tB repeats the ta values. No later block picks tB, so these values remain.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.tB()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing

        ' tb is picked, and nothing is written through Ed before the next pick. The width lines
        ' below go straight to their ranges, so tb stays the current pick only until tC is picked.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.tb()), TextResources.ED(), CallType.Method)
        ' SK gets 7.71 and then 6.71, and the later 6.71 is the width that stays. Sk and SK were
        ' also aligned earlier as separate ranges.
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.Sk()), TextResources.Eh(), CallType.Let, 7.71)
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.SK()), TextResources.Eh(), CallType.Let, 7.71)
        CallByName(CallByName(xlsheet, TextResources.Eg(), CallType.Get, TextResources.SK()), TextResources.Eh(), CallType.Let, 6.71)

        ' The header freeze is built in this sequence: tC is chosen, two values of 1 go to an
        ' application-level object, td is chosen, then a method runs on another application-level
        ' object. Each step acts on the state the previous one left, so keep the order.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.tC()), TextResources.ED(), CallType.Method)
        ' OG is read from xlapp, not from xlsheet, and is fetched afresh on each of these two
        ' lines. tc and then tD each get 1 on that object, after tC is picked and before td is.
        CallByName(CallByName(xlapp, TextResources.OG(), CallType.Get), TextResources.tc(), CallType.Let, 1)
        CallByName(CallByName(xlapp, TextResources.OG(), CallType.Get), TextResources.tD(), CallType.Let, 1)
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.td()), TextResources.ED(), CallType.Method)
        ' te is called with no arguments on the object read through xlapp's tE member, and nothing
        ' is read back. The TR block that follows starts with its own pick, so it does not rely on
        ' what te leaves current.
        CallByName(CallByName(xlapp, TextResources.tE(), CallType.Get), TextResources.te(), CallType.Method)

        ' TR is chosen again and formatted as before, except that the last value is now False.
        ' Since this block runs later, its value is the one that remains.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.TR()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        ' The second TR block writes Em -4107, which the first one left out. TR therefore ends
        ' with EM -4108, Em -4107, EN False and EQ False, and then receives the Eq call.
        CallByName(target, TextResources.Em(), CallType.Let, -4107)
        CallByName(target, TextResources.EN(), CallType.Let, False)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing
        ' Once the settings are in place, a further method runs on the same selection. The same
        ' pairing recurs for each range in the pass below.
        CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        ' All eight border indexes on tF are set to -4142 (none), which clears every line on that
        ' range.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.tF()), TextResources.ED(), CallType.Method)
        ' Each index is cleared through its own chain from xlapp, and no border object is kept, so
        ' target is not used in this group. Indexes 5 through 12 all get -4142.
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 5), TextResources.Eu(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 6), TextResources.Eu(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 7), TextResources.Eu(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 8), TextResources.Eu(), CallType.Let, -4142)
        ' These lines run after the direksay border block. Any part of tF that lies inside that
        ' range therefore loses the lines drawn there, because the later write to the same border
        ' wins.
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 9), TextResources.Eu(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 10), TextResources.Eu(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 11), TextResources.Eu(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 12), TextResources.Eu(), CallType.Let, -4142)

        ' tf gets the same border treatment as the full table: diagonals cleared, and the edges
        ' and inside lines made continuous and thin.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.tf()), TextResources.ED(), CallType.Method)
        ' tf is picked after tF, so where the two overlap, tf's continuous thin lines are what
        ' remain. Its diagonals get -4142, as in the other two border groups.
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 5), TextResources.Eu(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 6), TextResources.Eu(), CallType.Let, -4142)
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 7)
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 8)
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing
        ' Indexes 7 through 12 each get the same four values as in the full-table group: Eu 1, EV
        ' 0, Ev 0 and EW 2.
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 9)
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 10)
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 11)
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing
        target = CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 12)
        CallByName(target, TextResources.Eu(), CallType.Let, 1)
        CallByName(target, TextResources.EV(), CallType.Let, 0)
        CallByName(target, TextResources.Ev(), CallType.Let, 0)
        CallByName(target, TextResources.EW(), CallType.Let, 2)
        target = Nothing

        ' This is the second pass over ranges formatted earlier. Each gets -4108 for both
        ' alignment settings, the True flag, False as the last value, and then the same method
        ' call. Because this pass runs later, these are the values left on those cells.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.Tu()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing
        ' Eq is called after target is cleared, but it reads Ed from xlapp again, so it still acts
        ' on Tu, the range current at that point. Each range in this pass gets its Eq call only
        ' after its nine values are written.
        CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        ' El is picked again here. Its first-pass EQ True is replaced by False, and Em -4108 is
        ' written to it for the first time.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.El()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        ' ES changes in the same way as El: Em is written for the first time, and EQ turns from
        ' True to False.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.ES()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        ' TV already had Em -4108 from the first pass, so in this block only EQ changes, from True
        ' to False. The same holds for Tv and TW below.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.TV()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.Tv()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.TW()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        ' Tw had no Em value in the first pass, so here both Em, now -4108, and EQ, now False,
        ' change. TX, Tx and TY below are in the same case.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.Tw()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        ' TX had EM -4108, EN True and EQ True from the first pass. After this block it also holds
        ' Em -4108 and EQ False.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.TX()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.Tx()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        ' TY is the last range of the second pass. After its Eq call, td is picked again before
        ' the application settings are turned on.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.TY()), TextResources.ED(), CallType.Method)
        target = CallByName(xlapp, TextResources.Ed(), CallType.Get)
        CallByName(target, TextResources.EM(), CallType.Let, -4108)
        CallByName(target, TextResources.Em(), CallType.Let, -4108)
        CallByName(target, TextResources.EN(), CallType.Let, True)
        CallByName(target, TextResources.En(), CallType.Let, 0)
        CallByName(target, TextResources.EO(), CallType.Let, False)
        CallByName(target, TextResources.Eo(), CallType.Let, 0)
        CallByName(target, TextResources.EP(), CallType.Let, False)
        CallByName(target, TextResources.Ep(), CallType.Let, -5002)
        CallByName(target, TextResources.EQ(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(xlapp, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        ' This runs last, once all formatting is done. td is chosen again so that it is current,
        ' and then two application settings are turned on, which shows Excel to the user.
        CallByName(CallByName(xlsheet, TextResources.Eb(), CallType.Get, TextResources.td()), TextResources.ED(), CallType.Method)
        ' Ew and EX are written on xlapp itself, not on a range. They come after every formatting
        ' step, so if an earlier call throws, these two never run and the two application settings
        ' keep their values.
        CallByName(xlapp, TextResources.Ew(), CallType.Let, True)
        CallByName(xlapp, TextResources.EX(), CallType.Let, True)
        ' Clearing these variables ends this method's references, including those held only by the
        ' chained calls above. Excel keeps running, and the COM objects are freed when the runtime
        ' collects their wrappers.
        xlsheet = Nothing
        ' xlapp is cleared after xlsheet, which was taken from it. After this line no variable in
        ' the method refers to either object. The Sub returns nothing, so the caller gets no
        ' handle on the instance.
        xlapp = Nothing
    End Sub

End Class
End Namespace
