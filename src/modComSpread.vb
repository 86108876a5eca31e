Namespace Global.pelnodexModComSpread
    Public Module modComSpread

        ' The arrow cursor on every FpSpread of the form.
        Public Sub SpreadSetCursor(ctl As Control)
            For Each child As Control In ctl.Controls
                If TypeOf child Is FarPoint.Win.Spread.FpSpread Then child.Cursor = Cursors.Arrow
                SpreadSetCursor(child)
            Next
        End Sub

        ' Whether the sheet has a block selection of more than one cell.
        Public Function IsBlockedSpread(spread As FarPoint.Win.Spread.FpSpread, sheetIndex As Integer) As Boolean
            Dim count = 0
            With spread.Sheets(sheetIndex)
                For r = 0 To .RowCount - 1
                    For c = 0 To .ColumnCount - 1
                        If .IsSelected(r, c) Then count += 1
                    Next
                Next
            End With
            Return count > 1
        End Function

    End Module
End Namespace
