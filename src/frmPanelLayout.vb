''' <summary>
''' Shows CellCount buttons laid out in a grid of equal cells.
''' </summary>
Public Class frmPanelLayout
    Private myCellCount As Integer
    ''' <summary>
    ''' Call this before setting CellCount again, because the setter appends controls without
    ''' clearing them. The removed buttons are disposed.
    ''' </summary>
    Public Sub Reset()
        TableLayoutPanel1.RowStyles.Clear()
        TableLayoutPanel1.ColumnStyles.Clear()
        Do While TableLayoutPanel1.Controls.Count > 0
            TableLayoutPanel1.Controls(0).Dispose()
        Loop
        TableLayoutPanel1.Controls.Clear()
    End Sub

    Public Property CellCount() As Integer
        Get
            Return myCellCount
        End Get
        Set(ByVal value As Integer)
            Dim row As Integer
            Dim col As Integer
            Dim rowCount As Integer
            Dim colCount As Integer
            Dim remaind As Integer
            Dim cellButton As Button


            'set the cell count
            myCellCount = value
            ' The grid uses floor(sqrt(n)) columns and enough rows for the rest, e.g. 10 gives 3
            ' columns and 4 rows. A value of 0 makes DivRem divide by zero. A negative value makes
            ' the conversion of NaN overflow.
            colCount = System.Math.Floor(System.Math.Sqrt(myCellCount))
            rowCount = System.Math.DivRem(myCellCount, colCount, remaind)
            If remaind <> 0 Then rowCount += 1


            'set the layout panel rows and columns
            TableLayoutPanel1.RowCount = rowCount
            TableLayoutPanel1.ColumnCount = colCount


            'make all the cells the same width and height, in place of any styles there before
            TableLayoutPanel1.ColumnStyles.Clear()
            TableLayoutPanel1.RowStyles.Clear()
            For col = 0 To colCount - 1
                ' Equal percentages, e.g. 3 columns at 33.3% each.
                TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0 / colCount))
            Next col
            For row = 0 To rowCount - 1
                TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0 / rowCount))
            Next row


            'add some buttons
            For btnNumber = 0 To myCellCount - 1
                'figure out the col and row to put the button in
                row = System.Math.DivRem(btnNumber, colCount, col)


                'create the button
                cellButton = New Button
                cellButton.Name = "ButtonNumber" & btnNumber
                cellButton.Text = cellButton.Name


                'add the button to the tablelayoutpanel
                TableLayoutPanel1.Controls.Add(cellButton)
                ' Buttons fill the grid row by row, e.g. with 3 columns button 7 goes to row 2,
                ' column 1.
                TableLayoutPanel1.SetCellPosition(cellButton, New TableLayoutPanelCellPosition(col, row))
                cellButton.Dock = DockStyle.Fill


            Next btnNumber
        End Set
    End Property
End Class
