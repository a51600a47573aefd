' Builds an import filter from the form's checkboxes, runs the drawing import with it and an
' optional clear-old-data flag while reporting on the progress bar, then redraws the active
' document.
Imports ObjLib

Namespace Planlama
Public Class FormDatabase

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Only checked boxes set a flag and none clears one, so this reset keeps an unchecked
        ' category from carrying over from an earlier click.
        importFiltre1 = Nothing
        With importFiltre1
            If CheckOgHat.Checked = True Then .OG_HAT = True
            If CheckKabin.Checked = True Then .OG_Kabin = True
            If CheckTrafo.Checked = True Then .OG_Trafo = True
            If CheckKesici.Checked = True Then .OG_Kesici = True
            If CheckAyirici.Checked = True Then .OG_Ayirici = True
            If CheckMusterekDirek.Checked = True Then .OG_MusterekDirek = True
            If CheckEnhDirek.Checked = True Then .OG_ENHDirek = True

            If CheckAgHat.Checked = True Then .AG_HAT = True
            If CheckRekortman.Checked = True Then .AG_Rekortman = True
            If CheckBina.Checked = True Then .AG_Bina = True
            If CheckAgDirek.Checked = True Then .AG_Direk = True
        End With

        Dim eskiVeriSilinsin As Boolean = False
        If CheckEskiVeriTemizle.Checked = True Then eskiVeriSilinsin = True

        Global.App.Symbols.DrawingImporter.RunImport(importFiltre1, eskiVeriSilinsin, ProgressBar1)
        ' Runs after the import returns, so the view shows the imported data in full with no
        ' selection.
        DocumentHost.ActiveDoc1.Refresh(False)
        DocumentHost.ActiveDoc1.ShowAll()
        DocumentHost.ActiveDoc1.UnSelect()

    End Sub
End Class
End Namespace
