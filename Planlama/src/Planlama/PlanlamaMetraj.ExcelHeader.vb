' Applies a fixed sequence of late-bound settings to objects reached from two caller-supplied
' objects, objSheet and objApp. For each of ten string arguments in turn, it reads objSheet's
' parameterized bPH property with that argument and invokes bQM on the result. It then writes
' values through objApp's bQn property, so each group of writes lands on whatever bQn yields after
' that bQM call. Two write patterns recur: a group of nine property assignments (one block varies
' it), and an indexed group over bPZ items 5 through 12. All member names come from
' Localization.UiStrings at run time, so the order of calls is the only thing tying each bPH
' argument to the settings applied after it.
Namespace Planlama
Partial Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Expects objApp and objSheet to expose every member named below. Both are typed Object and
    ''' each access goes through CallByName, so a missing member or a mismatched value fails only at
    ''' run time, at that exact call. With no error handling here, a failure partway through leaves
    ''' the earlier blocks applied and skips the rest. No state is kept between calls, so calling it
    ''' again repeats the same writes.
    ''' </summary>
    Sub baslikformatla(ByVal objApp As Object, ByVal objSheet As Object)
        ' Holds one block's object at a time. Each block reassigns it before use, so no value
        ' carries over between blocks.
        Dim target As Object

        ' First block: bPH is read as a Get with one argument, and bQM is invoked on the object it
        ' returns. Only the side effect of bQM matters; its return value is discarded.
        CallByName(CallByName(objSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bQN()), Localization.UiStrings.bQM(), CallType.Method)
        target = CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get)
        ' Nine Let assignments follow, with the same names and values in blocks 1 to 4 and block
        ' 7: two negative integer codes, then alternating False and 0, a third code, and a final
        ' False.
        CallByName(target, Localization.UiStrings.bPI(), CallType.Let, -4108)
        CallByName(target, Localization.UiStrings.bPT(), CallType.Let, -4107)
        ' Each Boolean or Integer value is boxed and sent as its own late-bound call, so one
        ' nine-property block costs nine CallByName round trips on the same target.
        CallByName(target, Localization.UiStrings.bPQ(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPt(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPU(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPu(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPV(), CallType.Let, False)
        ' This -5002 code is the same in every nine-property block, including the sixth, as is the
        ' -4107 two lines up.
        CallByName(target, Localization.UiStrings.bPv(), CallType.Let, -5002)
        CallByName(target, Localization.UiStrings.bPW(), CallType.Let, False)
        ' Clearing the local only drops this method's reference. The next block fetches bQn afresh
        ' rather than reusing this object.
        target = Nothing
        ' Re-reads bQn and calls bQO on it, ending the block. Blocks 1 to 4 end this way; blocks 6
        ' and 7 stop after their assignments without this call.
        CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bQO(), CallType.Method)

        ' Second block: identical to the first except for the bPH argument. Any change to the nine
        ' settings has to be copied into blocks 1 to 4 and 7 to keep them matching.
        CallByName(CallByName(objSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bQo()), Localization.UiStrings.bQM(), CallType.Method)
        target = CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get)
        CallByName(target, Localization.UiStrings.bPI(), CallType.Let, -4108)
        CallByName(target, Localization.UiStrings.bPT(), CallType.Let, -4107)
        CallByName(target, Localization.UiStrings.bPQ(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPt(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPU(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPu(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPV(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPv(), CallType.Let, -5002)
        CallByName(target, Localization.UiStrings.bPW(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bQO(), CallType.Method)

        ' Third block, with a different bPH argument and the same sequence of nine assignments and
        ' a closing bQO call.
        CallByName(CallByName(objSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bQP()), Localization.UiStrings.bQM(), CallType.Method)
        target = CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get)
        CallByName(target, Localization.UiStrings.bPI(), CallType.Let, -4108)
        CallByName(target, Localization.UiStrings.bPT(), CallType.Let, -4107)
        CallByName(target, Localization.UiStrings.bPQ(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPt(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPU(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPu(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPV(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPv(), CallType.Let, -5002)
        CallByName(target, Localization.UiStrings.bPW(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bQO(), CallType.Method)

        ' Fourth block. After its bQO call, the writes switch to the indexed form.
        CallByName(CallByName(objSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bQp()), Localization.UiStrings.bQM(), CallType.Method)
        target = CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get)
        CallByName(target, Localization.UiStrings.bPI(), CallType.Let, -4108)
        CallByName(target, Localization.UiStrings.bPT(), CallType.Let, -4107)
        CallByName(target, Localization.UiStrings.bPQ(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPt(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPU(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPu(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPV(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPv(), CallType.Let, -5002)
        CallByName(target, Localization.UiStrings.bPW(), CallType.Let, False)
        target = Nothing
        CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bQO(), CallType.Method)

        ' Fifth block: instead of assigning on bQn itself, the next lines reach items of its bPZ
        ' property by integer index, from 5 through 12.
        CallByName(CallByName(objSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bQQ()), Localization.UiStrings.bQM(), CallType.Method)
        ' Indexes 5 and 6 each get a single bCY assignment of -4142 and nothing else. bQn and bPZ
        ' are re-read on every access rather than held in a local.
        CallByName(CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 5), Localization.UiStrings.bCY(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 6), Localization.UiStrings.bCY(), CallType.Let, -4142)
        ' Indexes 7 to 12 each get the same four assignments: bCY 1, bPz 0, bpA 0, bpa 1. Worked
        ' count per indexed block: 2 single writes plus 6 items times 4 writes gives 26 Let calls,
        ' and the same 26 occur in blocks 8 and 9.
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 7)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        ' Cleared between items, so each index starts from a fresh lookup. No item object is kept
        ' beyond its four writes.
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 8)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 9)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 10)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 11)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        ' Index 12 is the last item touched. Items below 5 and above 12 are not written by this
        ' method.
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 12)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing

        ' Sixth block, and the one variant of the nine-property group. Its first value is -4131
        ' instead of -4108, and no bPW assignment follows bPv, so that property keeps whatever
        ' value it already had.
        CallByName(CallByName(objSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bQq()), Localization.UiStrings.bQM(), CallType.Method)
        target = CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get)
        CallByName(target, Localization.UiStrings.bPI(), CallType.Let, -4131)
        CallByName(target, Localization.UiStrings.bPT(), CallType.Let, -4107)
        CallByName(target, Localization.UiStrings.bPQ(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPt(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPU(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPu(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPV(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPv(), CallType.Let, -5002)
        ' Unlike blocks 1 to 4, no bQO call follows. The next block goes straight to its own bPH
        ' lookup and bQM call.
        target = Nothing

        ' Seventh block: the full nine assignments, identical to blocks 1 to 4, again without a
        ' closing bQO call.
        CallByName(CallByName(objSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bQR()), Localization.UiStrings.bQM(), CallType.Method)
        target = CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get)
        CallByName(target, Localization.UiStrings.bPI(), CallType.Let, -4108)
        CallByName(target, Localization.UiStrings.bPT(), CallType.Let, -4107)
        CallByName(target, Localization.UiStrings.bPQ(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPt(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPU(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPu(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bPV(), CallType.Let, False)
        CallByName(target, Localization.UiStrings.bPv(), CallType.Let, -5002)
        CallByName(target, Localization.UiStrings.bPW(), CallType.Let, False)
        target = Nothing

        ' Eighth block: a line-for-line repeat of the fifth block's indexed writes. A change to
        ' one indexed group has to be made in all three to keep them matching.
        CallByName(CallByName(objSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bQr()), Localization.UiStrings.bQM(), CallType.Method)
        CallByName(CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 5), Localization.UiStrings.bCY(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 6), Localization.UiStrings.bCY(), CallType.Let, -4142)
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 7)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 8)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 9)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 10)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 11)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 12)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing

        ' Ninth block, with its own bPH argument and the third copy of the indexed writes over
        ' items 5 to 12.
        CallByName(CallByName(objSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bQS()), Localization.UiStrings.bQM(), CallType.Method)
        CallByName(CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 5), Localization.UiStrings.bCY(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 6), Localization.UiStrings.bCY(), CallType.Let, -4142)
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 7)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 8)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 9)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 10)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 11)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing
        target = CallByName(CallByName(objApp, Localization.UiStrings.bQn(), CallType.Get), Localization.UiStrings.bPZ(), CallType.Get, 12)
        CallByName(target, Localization.UiStrings.bCY(), CallType.Let, 1)
        CallByName(target, Localization.UiStrings.bPz(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpA(), CallType.Let, 0)
        CallByName(target, Localization.UiStrings.bpa(), CallType.Let, 1)
        target = Nothing

        ' Tenth and final step: only the bPH lookup and bQM call run, with no assignments after
        ' them. Whatever state bQM leaves is the state the method returns with.
        CallByName(CallByName(objSheet, Localization.UiStrings.bPH(), CallType.Get, Localization.UiStrings.bQs()), Localization.UiStrings.bQM(), CallType.Method)
    End Sub

End Class
End Namespace
