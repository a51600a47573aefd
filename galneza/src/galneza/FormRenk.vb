' Lets the user choose a display mode and toggle an option by editing the shared eds_renk_enum
' flag value. The radio buttons set or clear Gerilim and Akim, and the checkbox sets or clears
' EnerjiYolu.
Imports ObjLib
Imports ObjLib.ActiveDocumentHost

Namespace galneza
Partial Public Class FormRenk
    Inherits Form

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub RadioNone_CheckedChanged(sender As Object, e As EventArgs) Handles RadioNone.CheckedChanged
        ' This runs on both check and uncheck, and it clears Gerilim and Akim. The HasFlag guards
        ' stop the subtraction from borrowing into other bits when a flag is not set.
        If eds_renk_enum.HasFlag(eds_renk.Gerilim) Then eds_renk_enum -= eds_renk.Gerilim
        If eds_renk_enum.HasFlag(eds_renk.Akim) Then eds_renk_enum -= eds_renk.Akim
    End Sub

    Private Sub RadioVoltage_CheckedChanged(sender As Object, e As EventArgs) Handles RadioVoltage.CheckedChanged
        If RadioVoltage.Checked Then
            ' Flags are changed with arithmetic, so each add is guarded, because adding Gerilim
            ' twice would carry into another bit.
            If Not eds_renk_enum.HasFlag(eds_renk.Gerilim) Then eds_renk_enum += eds_renk.Gerilim
        Else
            If eds_renk_enum.HasFlag(eds_renk.Gerilim) Then eds_renk_enum -= eds_renk.Gerilim
        End If
    End Sub

    Private Sub RadioCurrent_CheckedChanged(sender As Object, e As EventArgs) Handles RadioCurrent.CheckedChanged
        If RadioCurrent.Checked Then
            If Not eds_renk_enum.HasFlag(eds_renk.Akim) Then eds_renk_enum += eds_renk.Akim
        Else
            If eds_renk_enum.HasFlag(eds_renk.Akim) Then eds_renk_enum -= eds_renk.Akim
        End If
    End Sub

    Private Sub CheckEnergyPath_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEnergyPath.CheckedChanged
        If CheckEnergyPath.Checked Then
            If Not eds_renk_enum.HasFlag(eds_renk.EnerjiYolu) Then eds_renk_enum += eds_renk.EnerjiYolu
        Else
            If eds_renk_enum.HasFlag(eds_renk.EnerjiYolu) Then eds_renk_enum -= eds_renk.EnerjiYolu
        End If
    End Sub

    Private Sub FormRenk_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Setting Checked raises CheckEnergyPath_CheckedChanged, which finds EnerjiYolu already
        ' set and leaves the flags unchanged.
        If eds_renk_enum.HasFlag(eds_renk.EnerjiYolu) Then CheckEnergyPath.Checked = True
    End Sub
End Class
End Namespace
