' Lists installed programs in a two-column details view and marks those whose names suggest a web
' browser. On load, popListBox fills the list from clsSystemInfo.getProgList, counts the non-empty
' names and stores that count in the intProgramCount field. The load handler then puts that count
' into the header label. Clicking a column header sorts the list through clsListViewComparer.
' Between clicks, m_SortingColumn and a "> " or "< " prefix on that header's text carry the
' current sort column and direction.
Imports System.Collections.ArrayList

Public Class frmWebShowProgList

    Private clsSystemInfo As New clsSystemInfo
    ''' <summary>
    ''' Set only at the end of popListBox and read by the load handler for the header text.
    ''' </summary>
    Private intProgramCount As Integer
    ''' <summary>
    ''' Header last sorted on, or Nothing before the first click; its text carries the direction
    ''' prefix.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    Private Sub frmWebShowProgList_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        clsSystemInfo = Nothing
    End Sub

    Private Sub frmWebShowProgList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before the header text is built, because it is what sets the program count.
        popListBox()
        Me.lblHeader.Text = "There are " & intProgramCount & " installed programs."
    End Sub

    Private Sub popListBox()

        ' --- Get list of programs into an arraylist for easy use.  ---
        Dim arrList As ArrayList = clsSystemInfo.getProgList()

        ' --- Set up variables for program count and columns. ---
        Dim intPLoop, intUpperRange, intProgramCount As Integer
        Dim aColumnHeader As New ColumnHeader
        Dim aColumnHeader2 As New ColumnHeader
        Dim intItem As Integer

        With lstPrograms
            .View = View.Details

            .Columns.AddRange(New System.Windows.Forms.ColumnHeader() _
                  {aColumnHeader, aColumnHeader2})
            aColumnHeader.Text = "Name"
            aColumnHeader.Width = 172
            aColumnHeader2.Text = "Possible Web Browser"
            aColumnHeader2.Width = 172

            intUpperRange = clsSystemInfo.getProgList().Count - 1
            ' --- Load items in list box ---
            For intPLoop = 0 To intUpperRange
                With lstPrograms.Items
                    ' Count taken before Add is the index the new item will get, used below to
                    ' attach the browser marker to it.
                    intItem = .Count
                    ' The list is sorted before it is indexed, so items are added in sorted order.
                    arrList.Sort()

                    ' Empty names are skipped and not counted.
                    If arrList(intPLoop) <> "" Then
                        intProgramCount += 1
                        lstPrograms.Items.Add(arrList(intPLoop), 0)

                        Dim progName = LCase(arrList(intPLoop))

                        ' Matching uses the lower-cased name, so "Mozilla Firefox" becomes
                        ' "mozilla firefox", contains "firefox" and gets "*" in the second column;
                        ' names with no match get no second subitem.
                        If progName.Contains("firefox") _
                            Or progName.Contains("safari") _
                            Or progName.Contains("opera") _
                            Or progName.Contains("netscape") _
                            Or progName.Contains("mozilla") _
                            Or progName.Contains("maxthon") _
                            Or progName.contains("avant") _
                            Or progName.Contains("aol") _
                            Or progName.contains("internet explorer") Then
                            lstPrograms.Items.Item(intItem).SubItems.Add("*")
                        End If
                    End If
                End With
            Next
        End With
        ' The local counter shadows the field while filling, so its total is copied out here.
        Me.intProgramCount = intProgramCount
    End Sub

    Private Sub lstPrograms_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstPrograms.ColumnClick

        ' Identify column clicked.
        Dim clickedCol As ColumnHeader = lstPrograms.Columns(e.Column)

        ' Set sort methods based upon first click.
        Dim newSortingOrder As SortOrder
        ' The first click on any header always sorts ascending.
        If m_SortingColumn Is Nothing Then
            newSortingOrder = SortOrder.Ascending
        Else
            ' Re-clicking the same header flips the direction by reading its prefix: "> Name"
            ' gives descending, "< Name" gives ascending.
            If clickedCol.Equals(m_SortingColumn) Then

                ' Re-clicked same column.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    newSortingOrder = SortOrder.Descending
                Else
                    newSortingOrder = SortOrder.Ascending
                End If
            Else

                ' Clicked on new column.
                newSortingOrder = SortOrder.Ascending
            End If
            ' Strips the two-character prefix from the previous header before a new one is added,
            ' so prefixes never stack.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = clickedCol
        If (newSortingOrder = SortOrder.Ascending) Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' Sort based on new sort order.
        lstPrograms.ListViewItemSorter = New clsListViewComparer(e.Column, _
        newSortingOrder)
        ' Sorting only happens after the new comparer is assigned, so it uses the clicked column
        ' and direction.
        lstPrograms.Sort()
    End Sub
End Class
