' Builds a formatted table in a late-bound automation object created with CreateObject, and fills
' it from the active project's ENH_profil data. The method first writes header texts and column
' labels, then sets alignment and border properties on fixed areas. It then writes one two-row
' block per item of proje1.Direkler, starting at row 13 and keeping list order. A second pass over
' the same items computes a value for each section that closes at selected support types, stores
' it in DirekAort and writes it across that section's rows. Every member access goes through
' CallByName with names from TextResources, so a wrong name fails only at run time. Option Compare
' Text makes the = and <> string tests below case-insensitive, while String.Contains and Split
' stay ordinal.
Option Compare Text

Imports ObjLib

Namespace EnhProfil
Partial Public Class EnhTab
    Inherits System.Windows.Forms.Form

    Public Sub excel_direk_tevzi_listesi_yeni()
        ' The object is created before the Try block, so a failure in CreateObject itself
        ' propagates without reaching the Catch. Everything after creation is covered, and oExcel
        ' is the object the Catch works on before it rethrows.
        Dim oExcel As Object = CreateObject(TextResources.dz, TextResources.dK)
        Try
        ' oWS comes from three chained late-bound property reads followed by item 1 of the last
        ' result. Nearly every later write passes an address string through oWS's Eb property and
        ' assigns the returned object, so oWS must stay valid for the whole method.
        Dim oWS As Object = CallByName(CallByName(CallByName(oExcel, TextResources.EA, CallType.Get), TextResources.Ea, CallType.Get), TextResources.EB, CallType.Get)(1)
        ' The value read from the active document is cast to ENH_profil, and a different type
        ' throws at this point. Its ProjeBilgi supplies the header fields, Direkler supplies the
        ' ordered items that get one two-row block each, and enhsembollist supplies the entries
        ' scanned for the crossing text.
        Dim proje1 As ENH_profil = CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get)

        ' The header cells take either a fixed resource text or a project field joined after
        ' TextResources.Er. The & operator turns each field into text before it is assigned, so
        ' numbers such as the region arrive as strings rather than numeric values.
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.ri), TextResources.rJ, CallType.Let, TextResources.Er & proje1.ProjeBilgi.TipProjeAdi)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rj), TextResources.rJ, CallType.Let, TextResources.rK)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Ek), TextResources.rJ, CallType.Let, TextResources.rk)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.OJ), TextResources.rJ, CallType.Let, TextResources.rL)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Oj), TextResources.rJ, CallType.Let, TextResources.Er & proje1.ProjeBilgi.projeiletkenstr)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.OK), TextResources.rJ, CallType.Let, TextResources.rl)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rM), TextResources.rJ, CallType.Let, TextResources.Er & proje1.ProjeBilgi.bolge)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rm), TextResources.rJ, CallType.Let, TextResources.rN)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rn), TextResources.rJ, CallType.Let, TextResources.rO)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.ro), TextResources.rJ, CallType.Let, TextResources.rP)

        ' Label texts go through the EE property, one resource text per address key. Several of
        ' the same resource members are read again later as address parts or values, so editing
        ' one resource value changes every place that reads it, not only this label.
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.kS), TextResources.EE, CallType.Let, TextResources.FA)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rp), TextResources.EE, CallType.Let, TextResources.fA)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rQ), TextResources.EE, CallType.Let, TextResources.Fa)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rq), TextResources.EE, CallType.Let, TextResources.FB)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rR), TextResources.EE, CallType.Let, TextResources.Fb)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rr), TextResources.EE, CallType.Let, TextResources.Fo)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rS), TextResources.EE, CallType.Let, TextResources.ij)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rs), TextResources.EE, CallType.Let, TextResources.rT)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rt), TextResources.EE, CallType.Let, TextResources.FU)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rU), TextResources.EE, CallType.Let, TextResources.ik)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.ru), TextResources.EE, CallType.Let, TextResources.iL)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rV), TextResources.EE, CallType.Let, TextResources.rv)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rW), TextResources.EE, CallType.Let, TextResources.iX)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rw), TextResources.EE, CallType.Let, TextResources.rX)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rx), TextResources.EE, CallType.Let, TextResources.eZ)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rY), TextResources.EE, CallType.Let, TextResources.ez)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.ry), TextResources.EE, CallType.Let, TextResources.ev)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rZ), TextResources.EE, CallType.Let, TextResources.eW)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rz), TextResources.EE, CallType.Let, TextResources.SA)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sa), TextResources.EE, CallType.Let, TextResources.SB)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sb), TextResources.EE, CallType.Let, TextResources.SC)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sc), TextResources.EE, CallType.Let, TextResources.SD)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sd), TextResources.EE, CallType.Let, TextResources.SE)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Se), TextResources.EE, CallType.Let, TextResources.SF)

        ' One numeric value per address key is assigned through Eg and Eh, exactly as written in
        ' these literals. SN receives two values in a row, and because the second assignment runs
        ' last, SN keeps 12.
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.Sf), TextResources.Eh, CallType.Let, 6.86)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.SG), TextResources.Eh, CallType.Let, 11.14)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.Sg), TextResources.Eh, CallType.Let, 9)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.EI), TextResources.Eh, CallType.Let, 9.29)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.SH), TextResources.Eh, CallType.Let, 30)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.Sh), TextResources.Eh, CallType.Let, 8.71)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.SI), TextResources.Eh, CallType.Let, 9.14)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.Si), TextResources.Eh, CallType.Let, 14.29)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.SJ), TextResources.Eh, CallType.Let, 7.14)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.Sj), TextResources.Eh, CallType.Let, 17.71)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.SK), TextResources.Eh, CallType.Let, 13.71)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.Sk), TextResources.Eh, CallType.Let, 13.86)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.SL), TextResources.Eh, CallType.Let, 13.43)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.Sl), TextResources.Eh, CallType.Let, 13.86)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.SM), TextResources.Eh, CallType.Let, 14.29)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.Sm), TextResources.Eh, CallType.Let, 11.71)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.SN), TextResources.Eh, CallType.Let, 9.14)
        CallByName(CallByName(oWS, TextResources.Eg, CallType.Get, TextResources.SN), TextResources.Eh, CallType.Let, 12)

        Dim rng As Object

        ' Each block fetches one fixed address into rng and assigns the same group of properties:
        ' EM and Em to -4108, En and Eo to 0, EO, EP and EQ to False, and Ep to -5002. The block
        ' then invokes Eq with no arguments. Blocks differ only in the EN flag, in where EN is
        ' set, and in whether Eq is invoked, so a copied block has to keep those three choices.
        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sn)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.EN, CallType.Let, False)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SO)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.So)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SP)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.Eq, CallType.Method)

        ' This block, like the ones for SQ, SV, Sv and SW, assigns the same properties but does
        ' not invoke Eq at the end.
        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sp)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SQ)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)

        ' Sq and Sr are set here without any EN assignment. Further down, each of them gets a
        ' second block with EN True that assigns every property again, and because that later
        ' block runs last, its values are the ones that remain.
        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sq)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SR)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.EN, CallType.Let, False)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sr)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SS)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Ss)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.ST)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.St)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SU)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Su)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sq)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sr)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.EN, CallType.Let, True)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)
        CallByName(rng, TextResources.Eq, CallType.Method)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SV)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sv)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SW)
        CallByName(rng, TextResources.EM, CallType.Let, -4108)
        CallByName(rng, TextResources.Em, CallType.Let, -4108)
        CallByName(rng, TextResources.En, CallType.Let, 0)
        CallByName(rng, TextResources.EO, CallType.Let, False)
        CallByName(rng, TextResources.Eo, CallType.Let, 0)
        CallByName(rng, TextResources.EP, CallType.Let, False)
        CallByName(rng, TextResources.Ep, CallType.Let, -5002)
        CallByName(rng, TextResources.EQ, CallType.Let, False)

        ' These locals are arguments for the border calls below. xlEdgeTop through
        ' xlInsideHorizontal select which edge object EU returns, and xlNone, xlContinuous and
        ' xlThin are the values assigned to it. The literals 5, 6 and 7 used before xlEdgeTop
        ' carry the same values that are later named xlDiagonalDown, xlDiagonalUp and xlEdgeLeft.
        Dim xlNone As Integer = -4142
        Dim xlContinuous As Integer = 1
        Dim xlThin As Integer = 2
        Dim xlEdgeTop As Integer = 8
        Dim xlEdgeBottom As Integer = 9
        Dim xlEdgeRight As Integer = 10
        Dim xlInsideVertical As Integer = 11
        Dim xlInsideHorizontal As Integer = 12

        ' EF is read twice on the same rng: once to set Ef directly and once to keep the result in
        ' yaziTipi for the seven remaining assignments. The reference is cleared when the
        ' assignments are done, and only rng stays live.
        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.ro)
        CallByName(CallByName(rng, TextResources.EF, CallType.Get), TextResources.Ef, CallType.Let, True)
        Dim yaziTipi As Object = CallByName(rng, TextResources.EF, CallType.Get)
        CallByName(yaziTipi, TextResources.LE, CallType.Let, TextResources.Sw)
        CallByName(yaziTipi, TextResources.EG, CallType.Let, 16)
        CallByName(yaziTipi, TextResources.SX, CallType.Let, False)
        CallByName(yaziTipi, TextResources.Sx, CallType.Let, False)
        CallByName(yaziTipi, TextResources.SY, CallType.Let, False)
        CallByName(yaziTipi, TextResources.Sy, CallType.Let, False)
        CallByName(yaziTipi, TextResources.SZ, CallType.Let, False)
        CallByName(yaziTipi, TextResources.Ev, CallType.Let, 0)
        yaziTipi = Nothing

        Dim kenar As Object

        ' This is the outlined-box pattern. Both diagonals are set to xlNone, the left, top,
        ' bottom and right edges get xlContinuous and xlThin with EV and Ev at 0, and both inside
        ' directions are set to xlNone. The blocks for sA and sa repeat it line for line.
        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sz)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, 5), TextResources.Eu, CallType.Let, xlNone)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, 6), TextResources.Eu, CallType.Let, xlNone)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, 7)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeTop)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeBottom)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeRight)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, xlInsideVertical), TextResources.Eu, CallType.Let, xlNone)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, xlInsideHorizontal), TextResources.Eu, CallType.Let, xlNone)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sA)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, 5), TextResources.Eu, CallType.Let, xlNone)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, 6), TextResources.Eu, CallType.Let, xlNone)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, 7)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeTop)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeBottom)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeRight)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, xlInsideVertical), TextResources.Eu, CallType.Let, xlNone)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, xlInsideHorizontal), TextResources.Eu, CallType.Let, xlNone)

        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sa)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, 5), TextResources.Eu, CallType.Let, xlNone)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, 6), TextResources.Eu, CallType.Let, xlNone)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, 7)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeTop)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeBottom)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeRight)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, xlInsideVertical), TextResources.Eu, CallType.Let, xlNone)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, xlInsideHorizontal), TextResources.Eu, CallType.Let, xlNone)

        ' sB gets the same outline but also gives the inside vertical and horizontal lines
        ' xlContinuous and xlThin. The result is a grid across the whole area instead of a single
        ' box.
        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sB)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, 5), TextResources.Eu, CallType.Let, xlNone)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, 6), TextResources.Eu, CallType.Let, xlNone)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, 7)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeTop)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeBottom)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeRight)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlInsideVertical)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlInsideHorizontal)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = Nothing

        ' This second group of label texts is written after the formatting above. Sn, SP and Sp
        ' are each assigned twice with the same text. SU and Su are assigned again on every pass
        ' of the item loop, also with the same texts, so their final content is the same.
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sn), TextResources.EE, CallType.Let, TextResources.sb)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SP), TextResources.EE, CallType.Let, TextResources.sC)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SO), TextResources.EE, CallType.Let, TextResources.Gr)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.So), TextResources.EE, CallType.Let, TextResources.sc)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sn), TextResources.EE, CallType.Let, TextResources.sb)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sD), TextResources.EE, CallType.Let, TextResources.EZ)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sd), TextResources.EE, CallType.Let, TextResources.ra)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sE), TextResources.EE, CallType.Let, TextResources.Rw)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.se), TextResources.EE, CallType.Let, TextResources.sF)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sp), TextResources.EE, CallType.Let, TextResources.sf)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SP), TextResources.EE, CallType.Let, TextResources.sC)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sp), TextResources.EE, CallType.Let, TextResources.sf)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sG), TextResources.EE, CallType.Let, TextResources.sg)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SQ), TextResources.EE, CallType.Let, TextResources.sH)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sh), TextResources.EE, CallType.Let, TextResources.sI)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.si), TextResources.EE, CallType.Let, TextResources.sJ)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sj), TextResources.EE, CallType.Let, TextResources.sK)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sq), TextResources.EE, CallType.Let, TextResources.sk)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SR), TextResources.EE, CallType.Let, TextResources.sL)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sl), TextResources.EE, CallType.Let, TextResources.sM)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sm), TextResources.EE, CallType.Let, TextResources.sN)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sn), TextResources.EE, CallType.Let, TextResources.sO)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.so), TextResources.EE, CallType.Let, TextResources.sP)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Sr), TextResources.EE, CallType.Let, TextResources.sp)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SS), TextResources.EE, CallType.Let, TextResources.sQ)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Ss), TextResources.EE, CallType.Let, TextResources.sq)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.ST), TextResources.EE, CallType.Let, TextResources.sR)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.St), TextResources.EE, CallType.Let, TextResources.sr)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SU), TextResources.EE, CallType.Let, TextResources.sS)
        CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Su), TextResources.EE, CallType.Let, TextResources.ss)

        ' rowIndex is the first row of the current item's two-row block, so item i occupies rows
        ' 13 + 2i and 14 + 2i. birimKatsayi is read late-bound from the main form and divides
        ' every distance compared or written below. aortindeki_gecerli_yer marks the row before
        ' the next block filled by the second pass.
        Dim rowIndex As Integer = 13
        Dim birimKatsayi = CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR, CallType.Get), TextResources.dJ, CallType.Get)
        Dim ieta = CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR, CallType.Get), TextResources.dj, CallType.Get)
        Dim aortindeki_gecerli_yer As Integer = 13
        Dim sembolListesi As List(Of Enh_sembol) = proje1.enhsembollist

        ' Items are written in list order, and no sorting happens here. Each column value goes to
        ' an address built from a column text, rowIndex, a second text and rowIndex + 1. Before
        ' each value is written, EM and Em are set to -4108 and Eq is invoked on that address.
        For direkIndex = 0 To proje1.Direkler.Count - 1
            Dim eleman As Direk = proje1.Direkler(direkIndex)

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.eZ & rowIndex & TextResources.sT & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            ' The shown number is DirekNo + 1 when the dZ flag read from the main form is False,
            ' and DirekNo itself otherwise; for example, DirekNo 0 shows as 1 or as 0. The iW
            ' column makes the same choice from EnhProfil.ayirimvar instead, so the two columns
            ' match only while both flags agree.
            If CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR, CallType.Get), TextResources.dZ, CallType.Get) = False Then
                CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & (eleman.DirekNo + 1))
            Else
                CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & eleman.DirekNo)
            End If

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Fo & rowIndex & TextResources.st & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            ' The distance from the start is divided by birimKatsayi and rounded to two places;
            ' for example, 12345 with a factor of 100 gives 123.45. Because birimKatsayi is an
            ' Object, the division is late-bound. A zero factor gives an infinite value, and a
            ' value that cannot convert to a number throws at this line.
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & Math.Round(eleman.DirekBastanMesafe / birimKatsayi, 2))

            Dim solaciklik As Double
            ' The left span is written one row higher than the other columns, across rowIndex - 1
            ' and rowIndex, so it sits between this item's block and the previous one. The first
            ' item has no previous neighbour, so nothing is written there and its local solaciklik
            ' stays at 0.
            If (direkIndex > 0) Then
                solaciklik = eleman.DirekSolAciklik
                rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.FP & (rowIndex - 1) & TextResources.su & (rowIndex + 0))
                CallByName(rng, TextResources.EM, CallType.Let, -4108)
                CallByName(rng, TextResources.Em, CallType.Let, -4108)
                CallByName(rng, TextResources.Eq, CallType.Method)
                CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & Math.Round(solaciklik, 2))
            End If

            ' This value is the mean of the left and right spans; for example, 80 and 100 give 90.
            ' It is written to the Fa column and later passed to the TipProje lookup that supplies
            ' traversulku, so a change here also changes the height column.
            Dim direkareaacilikligi As Double = (eleman.DirekSolAciklik + eleman.DirekSagAciklik) / 2
            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Fa & rowIndex & TextResources.sV & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & Math.Round(direkareaacilikligi, 2))

            Dim agacl As Double = eleman.DirekAgirlikAcikligi
            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sv & rowIndex & TextResources.sW & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & Math.Round(agacl, 2))

            Dim dgrya As Double = eleman.DirekAci
            ' DirekAci is rescaled from 360 to 400 per full turn and formatted to two decimals;
            ' for example, 90 becomes 100 and 45 becomes 50. Only the first and last items keep
            ' this value, because the branch below replaces it for every item that has neighbours
            ' on both sides.
            Dim diraciyay As Double = CDbl(FormatNumber(400 * dgrya / 360, 2))
            ' For a middle item, the angle is rebuilt from the utm vectors of the previous,
            ' current and next items. The two unit directions are measured against the x axis with
            ' AppSession.GetAngle, their difference is rescaled to 400 per turn, and the result is
            ' subtracted from 200. Collinear points give a difference of 0 and so 200, while
            ' directions of 30 and 60 give 33.33 and so 166.67.
            If (direkIndex > 0 And direkIndex < proje1.Direkler.Count - 1) Then
                Dim oncekiDirek As Direk = proje1.Direkler(direkIndex - 1)
                Dim sonrakiDirek As Direk = proje1.Direkler(direkIndex + 1)
                Dim oncekiNokta As Vector = oncekiDirek.SomeNokta.utm
                Dim ortaNokta As Vector = eleman.SomeNokta.utm
                Dim sonrakiNokta As Vector = sonrakiDirek.SomeNokta.utm
                Dim yon1 As Vector = (ortaNokta - oncekiNokta).norm()
                Dim yon2 As Vector = (sonrakiNokta - ortaNokta).norm()
                Dim aci1 As Double = AppSession.GetAngle(New Vector(1, 0, 0), yon1)
                Dim aci2 As Double = AppSession.GetAngle(New Vector(1, 0, 0), yon2)
                Dim aciFarki As Double = 400 * (aci2 - aci1) / 360
                diraciyay = 200 - aciFarki
            End If
            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.ev & rowIndex & TextResources.sw & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & Math.Round(diraciyay, 2))

            ' This builds the crossing text for the span between the previous item and this one,
            ' written across rows rowIndex - 1 and rowIndex like the left span. It starts as
            ' TextResources.dK and is replaced by sX when GevsekBag is set. YeraltiGecisi then
            ' appends sx, so with both flags set the text is sX followed by sx.
            If (direkIndex > 0) Then
                Dim kesenszzr As String = TextResources.dK
                If (eleman.GevsekBag) Then
                    kesenszzr = TextResources.sX
                End If
                If (eleman.YeraltiGecisi) Then
                    kesenszzr &= TextResources.sx
                End If
                Dim bfle As Direk = proje1.Direkler(direkIndex - 1)
                ' Entries whose GuzergahBastanMesafe1 equals 100000000 are skipped. Any other
                ' entry is taken only when both of its distances lie inside the span, with the
                ' item distances divided by birimKatsayi first. With scaled distances 200 and 300,
                ' an entry from 220 to 250 is taken, but entries from 180 to 250 or from 220 to
                ' 320 are not.
                For kk = 0 To sembolListesi.Count - 1
                    If (sembolListesi(kk).GuzergahBastanMesafe1 <> 100000000) Then
                        If (sembolListesi(kk).GuzergahBastanMesafe1 >= bfle.DirekBastanMesafe / birimKatsayi AndAlso sembolListesi(kk).GuzergahBastanMesafe2 <= eleman.DirekBastanMesafe / birimKatsayi) Then
                            ' Only entries whose Etiket contains TextResources.GV add text, and
                            ' they use the piece after the first '|'. Such an Etiket must
                            ' therefore hold at least one '|', or index 1 throws. Each taken entry
                            ' appends its KesisimhatiAdi, no, that piece and sY, in list order, so
                            ' several entries in one span simply follow each other.
                            If (sembolListesi(kk).Etiket.Contains(TextResources.GV)) Then
                                kesenszzr &= sembolListesi(kk).KesisimhatiAdi & TextResources.no & sembolListesi(kk).Etiket.Split(New Char() {"|"c})(1) & TextResources.sY
                            End If
                        End If
                    End If
                Next
                rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sy & (rowIndex - 1) & TextResources.sZ & rowIndex)
                CallByName(rng, TextResources.EM, CallType.Let, -4108)
                CallByName(rng, TextResources.Em, CallType.Let, -4108)
                CallByName(rng, TextResources.EN, CallType.Let, True)
                CallByName(rng, TextResources.Eq, CallType.Method)
                CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & kesenszzr)
            End If

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.sz & rowIndex & TextResources.TA & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & eleman.iletkenTespiti)

            ' The travers label is chosen from Direktasiyicitip, and any value not listed leaves
            ' TextResources.dK. For kosealt and koseust the label switches to FB whenever DirekAci
            ' is neither 0 nor 180. For example, 45 gives FB, while 180 keeps Fb for kosealt and
            ' fa for koseust.
            Dim tptrv As String = TextResources.dK
            Select Case eleman.Direktasiyicitip
                Case direktasimatip.nihayetalt
                    tptrv = TextResources.sy
                Case direktasimatip.deltaalt
                    tptrv = TextResources.FA
                Case direktasimatip.deltaust
                    tptrv = TextResources.fA
                Case direktasimatip.dubralt
                    tptrv = TextResources.Fa
                Case direktasimatip.dubraust
                    tptrv = TextResources.FB
                Case direktasimatip.kosealt
                    tptrv = TextResources.Fb
                    If (eleman.DirekAci <> 0 And eleman.DirekAci <> 180) Then
                        tptrv = TextResources.FB
                    End If
                Case direktasimatip.koseust
                    tptrv = TextResources.fa
                    If (eleman.DirekAci <> 0 And eleman.DirekAci <> 180) Then
                        tptrv = TextResources.FB
                    End If
                Case direktasimatip.bisea
                    tptrv = TextResources.mI
            End Select
            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Ta & rowIndex & TextResources.TB & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & tptrv)

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.iX & rowIndex & TextResources.Tb & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & eleman.DirekTipi)

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.iW & rowIndex & TextResources.TC & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            If (Not EnhProfil.ayirimvar) Then
                CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & (eleman.DirekNo + 1))
            Else
                CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & eleman.DirekNo)
            End If

            ' The Tc, TE and Tf columns get TextResources.dK for every item. Each such address
            ' still has its alignment set and Eq invoked, even though no item data is placed
            ' there.
            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Tc & rowIndex & TextResources.TD & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.dK)

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Fb & rowIndex & TextResources.Td & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & eleman.TraversTipi)

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.TE & rowIndex & TextResources.Te & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.dK)

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.ef & rowIndex & TextResources.TF & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            ' TraversTipiAlt and BransmanTraversTipi are joined with TextResources.Er before them
            ' and between them, so both appear in the one cell in that order.
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & eleman.TraversTipiAlt & TextResources.Er & eleman.BransmanTraversTipi)

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Tf & rowIndex & TextResources.TG & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.dK)

            ' traversulku starts at 2.0 and keeps that value when the lookup text equals
            ' TextResources.dK, or when it contains Ez but no ';' part contains eg. Every other
            ' case replaces it with a value parsed from the lookup text.
            Dim traversulku As Double = 2.0

            ' The lookup is a late-bound call on eleman.TipProje by the name in gc, with the mean
            ' span and the item as arguments. CStr turns the result into the text parsed below.
            Dim x1 = CallByName(eleman.TipProje, TextResources.gc, CallType.Get, direkareaacilikligi, eleman)

            Dim xs As String
            xs = CStr(x1)
            If (xs <> TextResources.dK) Then
                ' Without Ez, the text is split on single spaces. Exactly three parts use part 2,
                ' and any other count uses part 4, so the text then needs at least five parts. In
                ' both cases 0.1 is subtracted, so "a b 1.2" gives 1.1. With Ez, the first ';'
                ' part containing eg is split on '=' and its second piece is divided by 100, so
                ' "x=150" gives 1.5. CDbl throws on text that is not a number.
                If (Not xs.Contains(TextResources.Ez)) Then
                    Dim xse() As String
                    xse = xs.Split(" "c)
                    If (xse.Count = 3) Then
                        traversulku = CDbl(xse(2))
                    Else
                        traversulku = CDbl(xse(4))
                    End If
                    traversulku = traversulku - 0.1
                Else
                    Dim x4() As String = xs.Split(";"c)
                    For irtyt = 0 To x4.Count - 1
                        If (x4(irtyt).Contains(TextResources.eg)) Then
                            traversulku = CDbl(x4(irtyt).Split("="c)(1)) / 100
                            Exit For
                        End If
                    Next
                End If
            End If

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.ix & rowIndex & TextResources.Tg & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            ' The written value is DirekBoyu minus traversulku; for example, 12 with 1.1 gives
            ' about 10.9. Unlike the distance and span columns, it is not rounded before writing.
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & (eleman.DirekBoyu - traversulku))

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.TH & rowIndex & TextResources.Th & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & eleman.TemelCinsi.ToString)

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.FA & rowIndex & TextResources.TI & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            ' deltaalt and deltaust items get TextResources.Er in the FA column, and every other
            ' type, including unlisted ones, gets Ti.
            Select Case eleman.Direktasiyicitip
                Case direktasimatip.deltaalt, direktasimatip.deltaust
                    CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er)
                Case Else
                    CallByName(rng, TextResources.EE, CallType.Let, TextResources.Ti)
            End Select
            ' SU and Su are rewritten on each pass with the same texts assigned before the loop,
            ' so the header content is unchanged.
            CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.SU), TextResources.EE, CallType.Let, TextResources.sS)
            CallByName(CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Su), TextResources.EE, CallType.Let, TextResources.ss)

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.rX & rowIndex & TextResources.TJ & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & eleman.SablonEgrisi.bolgeno)

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Tj & rowIndex & TextResources.TK & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & eleman.TraversTertipTipi.ToString)

            ' traversParts must hold at least two items, each separated by '-'. Item 0 holds up to three
            ' integers and item 1 up to three matching texts. CInt throws on a part that is not a
            ' number. Missing parts leave the integers at 0 and the texts at TextResources.dK.
            Dim traversParts() As String = CType(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV, CallType.Get), TextResources.Fz, CallType.Get, eleman), String())
            ' The parts come from a late-bound call by the name in Fz, made on the object read
            ' through dV from the main form with the item as argument. CType must be able to treat
            ' that result as a String array, or the conversion throws here.
            Dim y1() As String = traversParts(0).Split("-"c)
            Dim traversa As Integer
            Dim traversp As Integer
            Dim travers_tertip As Integer
            traversa = CInt(y1(0))
            If (y1.Count > 1) Then
                traversp = CInt(y1(1))
                If (y1.Count > 2) Then
                    travers_tertip = CInt(y1(2))
                End If
            End If

            Dim phaza As String
            Dim phazp As String
            Dim tertip As String

            Dim y2() As String = traversParts(1).Split("-"c)
            phaza = TextResources.dK
            phazp = TextResources.dK
            tertip = TextResources.dK

            phaza = y2(0)
            If (y2.Count > 1) Then
                phazp = y2(1)
                If (y2.Count > 2) Then
                    tertip = y2(2)
                End If
            End If

            ' Each non-empty text adds its count, no, the text, and a closing resource text. With
            ' integers 3-2-1 and texts A-B-C, the result is 3 no A eB, then dQ 2 no B Tk, then dQ
            ' 1 no C Tk. An empty first text with a non-empty second one makes rnho start with dQ.
            ' The <> tests follow Option Compare Text, so letter case does not matter.
            Dim rnho As String = TextResources.dK
            If (phaza <> TextResources.dK) Then
                rnho = CStr(traversa) & TextResources.no & phaza & TextResources.eB
            End If

            If (phazp <> TextResources.dK) Then
                rnho = rnho & TextResources.dQ & CStr(traversp) & TextResources.no & phazp & TextResources.Tk
            End If

            If (tertip <> TextResources.dK) Then
                rnho = rnho & TextResources.dQ & CStr(travers_tertip) & TextResources.no & tertip & TextResources.Tk
            End If

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.TL & rowIndex & TextResources.Tl & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            CallByName(rng, TextResources.EE, CallType.Let, TextResources.Er & rnho)

            rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.gf & rowIndex & TextResources.TM & (rowIndex + 1))
            CallByName(rng, TextResources.EM, CallType.Let, -4108)
            CallByName(rng, TextResources.Em, CallType.Let, -4108)
            CallByName(rng, TextResources.Eq, CallType.Method)
            ' New installations and guclucs items get Tm, and every other Direk_Tesis_Durumu gets
            ' TN. Or evaluates both comparisons, which is harmless here since both are plain enum
            ' tests.
            If (eleman.Direk_Tesis_Durumu = HesaplaTipi.yenitesis Or eleman.Direk_Tesis_Durumu = HesaplaTipi.guclucs) Then
                CallByName(rng, TextResources.EE, CallType.Let, TextResources.Tm)
            Else
                CallByName(rng, TextResources.EE, CallType.Let, TextResources.TN)
            End If

            ' Each item uses two rows, so the next block starts two rows lower; for example, the
            ' item at index 2 fills rows 17 and 18.
            rowIndex = rowIndex + 2
        Next

        ' The second pass repeats the row arithmetic of the first. It runs after every row has
        ' been written, and DirekAort is assigned only here and never read above, so the earlier
        ' columns are unaffected. The DirekAort values stored here remain on proje1's items after
        ' the method ends.
        rowIndex = 13
        For kblsn = 0 To proje1.Direkler.Count - 1
            Dim direk As Direk = proje1.Direkler(kblsn)
            If (direk.DirekNo > 0) Then
                Select Case direk.Direktasiyicitip
                    ' Only items with DirekNo above 0 and a type among dubralt, kosealt, dubraust,
                    ' bisea and koseust close a section. The walk back collects consecutive
                    ' deltaalt and deltaust items before this one and stops at the first item of
                    ' any other type. Item 0 is collected whenever the walk reaches it, whatever
                    ' its type.
                    Case direktasimatip.dubralt, direktasimatip.kosealt, direktasimatip.dubraust, direktasimatip.bisea, direktasimatip.koseust
                        Dim direklerarasi_aorte_dozgunluk As New ArrayList
                        direklerarasi_aorte_dozgunluk.Add(direk)
                        For kblsn1 = kblsn - 1 To 0 Step -1
                            Dim onceki As Direk = proje1.Direkler(kblsn1)
                            If (onceki.Direktasiyicitip = direktasimatip.deltaalt Or onceki.Direktasiyicitip = direktasimatip.deltaust Or kblsn1 = 0) Then
                                direklerarasi_aorte_dozgunluk.Add(onceki)
                            Else
                                Exit For
                            End If
                        Next
                        Dim sectionAort As Double = 0
                        ' When no earlier item was collected, the section value is simply this
                        ' item's left span.
                        If (direklerarasi_aorte_dozgunluk.Count = 1) Then
                            Dim aorte As Double = direk.DirekSolAciklik
                            direk.DirekAort = aorte
                            ' sectionAort is set only for a closing item past index 0, so a
                            ' qualifying item at index 0 writes 0 while its DirekAort still holds
                            ' the span.
                            If (kblsn > 0) Then
                                sectionAort = aorte
                            End If
                        End If
                        ' When earlier items were collected, the value is the square root of the
                        ' sum of cubed left spans over the sum of left spans, counting this item
                        ' too. Left spans 100 and 200 give (1,000,000 + 8,000,000) / 300 = 30,000,
                        ' whose root is 173.21. Equal spans return that same span, and a total of
                        ' 0 gives 0/0 and so NaN.
                        If (direklerarasi_aorte_dozgunluk.Count > 1) Then
                            Dim yy1 As Double = 0.0
                            Dim yx1 As Double = 0.0
                            For Each ecr In direklerarasi_aorte_dozgunluk
                                Dim leftSpan As Double = CType(ecr, Direk).DirekSolAciklik
                                yy1 = yy1 + Math.Pow(leftSpan, 3)
                                yx1 = yx1 + leftSpan
                            Next
                            Dim aorte As Double = Math.Sqrt(yy1 / yx1)
                            ' Every collected item gets DirekAort = -kblsn, the negated index of
                            ' the closing item. The closing item is in the list too, so its own
                            ' value is overwritten with the computed result on the next line.
                            For Each ecr In direklerarasi_aorte_dozgunluk
                                CType(ecr, Direk).DirekAort = kblsn * -1
                            Next
                            direk.DirekAort = aorte
                            If (kblsn > 0) Then
                                sectionAort = aorte
                            End If
                        End If
                        direklerarasi_aorte_dozgunluk = Nothing

                        ' The value is written as a number rather than as prefixed text, across
                        ' rows aortindeki_gecerli_yer + 1 to rowIndex + 1. Starting from 13, a
                        ' closing item at index 3 (rowIndex 19) fills rows 14 to 20 and moves the
                        ' marker to 20. A following closing item at index 5 (rowIndex 23) then
                        ' fills rows 21 to 24.
                        rng = CallByName(oWS, TextResources.Eb, CallType.Get, TextResources.Tn & (aortindeki_gecerli_yer + 1) & TextResources.TO & (rowIndex + 1))
                        CallByName(rng, TextResources.EM, CallType.Let, -4108)
                        CallByName(rng, TextResources.Em, CallType.Let, -4108)
                        CallByName(rng, TextResources.Eq, CallType.Method)
                        CallByName(rng, TextResources.EE, CallType.Let, Math.Round(sectionAort, 2))

                        aortindeki_gecerli_yer = rowIndex + 1
                End Select
            End If
            rowIndex = rowIndex + 2
        Next

        Dim xlDiagonalDown As Integer = 5
        Dim xlDiagonalUp As Integer = 6
        Dim xlEdgeLeft As Integer = 7

        ' The closing grid uses an address ending at row 13 + 2 × count, the row right after the
        ' last item's block; for example, four items give row 21. Both diagonals are set to
        ' xlNone, and all four edges plus both inside directions get xlContinuous and xlThin.
        rng = CallByName(oExcel, TextResources.Eb, CallType.Get, TextResources.To & (13 + proje1.Direkler.Count * 2))
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, xlDiagonalDown), TextResources.Eu, CallType.Let, xlNone)
        CallByName(CallByName(rng, TextResources.EU, CallType.Get, xlDiagonalUp), TextResources.Eu, CallType.Let, xlNone)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeLeft)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeTop)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeBottom)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlEdgeRight)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlInsideVertical)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = CallByName(rng, TextResources.EU, CallType.Get, xlInsideHorizontal)
        CallByName(kenar, TextResources.Eu, CallType.Let, xlContinuous)
        CallByName(kenar, TextResources.EV, CallType.Let, 0)
        CallByName(kenar, TextResources.Ev, CallType.Let, 0)
        CallByName(kenar, TextResources.EW, CallType.Let, xlThin)
        kenar = Nothing

        ' Two properties of oExcel are set to True only after all writing and formatting has
        ' finished. The references are then dropped without any further call on either object.
        CallByName(oExcel, TextResources.Ew, CallType.Let, True)
        CallByName(oExcel, TextResources.EX, CallType.Let, True)
        oWS = Nothing
        oExcel = Nothing
        Catch
            CallByName(oExcel, TextResources.Ew, CallType.Let, True)
            CallByName(oExcel, TextResources.EX, CallType.Let, True)
            Throw
        End Try

    End Sub

End Class

End Namespace
