' Formats cell borders on a late-bound Excel worksheet and lets the user pan the PictureKesif
' image vertically by dragging or with the mouse wheel. Both border routines first clear the two
' diagonals of the given range. They then draw thin, continuous, automatic-colour lines on chosen
' edges. The picture handlers share _anchorPoint: MouseDown stores it, and MouseMove measures each
' drag offset against it.
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports WeifenLuo.WinFormsUI.Docking
Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits DockContent

    ''' <summary>
    ''' Draws the top edge, the bottom edge and the inside vertical lines only when their flags are
    ''' True; the left, right and inside horizontal borders keep whatever they had.
    ''' </summary>
    Public Sub excel_kenarlik(excelsheet As Object, rangestr As String, topline As Boolean, bottomline As Boolean, InsideVertical As Boolean)
        With excelsheet.Range(rangestr)
            ' Indices 5 and 6 are the two diagonals; -4142 removes any line there.
            .Borders(5).LineStyle = -4142
            .Borders(6).LineStyle = -4142
            If topline = True Then
                With .Borders(8)
                    ' Continuous line, automatic colour and thin weight; the same settings recur
                    ' in the blocks below.
                    .LineStyle = 1
                    .ColorIndex = -4105
                    .TintAndShade = 0
                    .Weight = 2
                End With
            End If
            If bottomline = True Then
                With .Borders(9)
                    .LineStyle = 1
                    .ColorIndex = -4105
                    .TintAndShade = 0
                    .Weight = 2
                End With
            End If
            If InsideVertical = True Then
                With .Borders(11)
                    .LineStyle = 1
                    ' Unlike the outer edges, the inside vertical lines get ColorIndex 0 rather
                    ' than automatic colour.
                    .ColorIndex = 0
                    .TintAndShade = 0
                    .Weight = 2
                End With
            End If
        End With
    End Sub
    ''' <summary>
    ''' Outlines all four outer edges (indices 7 to 10) of the range and leaves the inside borders
    ''' untouched.
    ''' </summary>
    Public Sub excel_kenarlik_dis(excelsheet As Object, rangestr As String)
        With excelsheet.Range(rangestr)
            .Borders(5).LineStyle = -4142
            .Borders(6).LineStyle = -4142

            With .Borders(7)
                .LineStyle = 1
                .ColorIndex = -4105
                .TintAndShade = 0
                .Weight = 2
            End With

            With .Borders(8)
                .LineStyle = 1
                .ColorIndex = -4105
                .TintAndShade = 0
                .Weight = 2
            End With


            With .Borders(9)
                .LineStyle = 1
                .ColorIndex = -4105
                .TintAndShade = 0
                .Weight = 2
            End With

            With .Borders(10)
                .LineStyle = 1
                .ColorIndex = -4105
                .TintAndShade = 0
                .Weight = 2
            End With
        End With
    End Sub

    Private Sub RememberDragStart(sender As Object, e As MouseEventArgs) Handles PictureKesif.MouseDown
        _anchorPoint = e.Location
    End Sub

    Private Sub ReadMouseButton(sender As Object, e As MouseEventArgs) Handles PictureKesif.MouseUp
    End Sub

    Private Sub DragFormVertically(sender As Object, e As MouseEventArgs) Handles PictureKesif.MouseMove
        If e.Button = MouseButtons.Left Then
            ' e.Y is relative to the picture, so the anchor from MouseDown is subtracted, and X is
            ' pinned to 0. Example: with an anchor Y of 100, a move at Y 130 shifts Top down by
            ' 30.
            PictureKesif.Location = New Point(0, PictureKesif.Top + e.Y - _anchorPoint.Y)
        End If
    End Sub

    Private Sub ScrollFormOnWheel(sender As Object, e As MouseEventArgs) Handles PictureKesif.MouseWheel
        ' A wheel turn away from the user moves the picture down 50 pixels, showing content above;
        ' the other direction moves it up 50.
        If e.Delta > 0 Then
            PictureKesif.Location = New Point(0, PictureKesif.Top + 50)
        Else
            PictureKesif.Location = New Point(0, PictureKesif.Top - 50)
        End If
    End Sub

    Private Sub HandleNoOpEvent(sender As Object, e As EventArgs) Handles PictureKesif.Click


    End Sub
End Class
End Namespace
