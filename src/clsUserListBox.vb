' Builds a details-view ListView, adds it to the given form and returns it so the caller can fill
' it. The order and captions of its three columns depend on the osName setting and on whether the
' box is named AdminUserListBox.
Imports System.Windows.Forms
Public Class clsUserListBox

    Friend WithEvents lLstBoxUsers As ListView
    Friend WithEvents UserList As ColumnHeader
    Friend WithEvents Desc As ColumnHeader
    Public Function initBox(ByVal inForm As Form, ByVal inHPos As Integer, ByVal inVPos As Integer, ByVal inWidth As Integer, ByVal inHeight As Integer, ByVal inBoxName As String) As ListView
        Dim localListView = New ListView
        Dim columnH = New ColumnHeader
        Dim columnU = New ColumnHeader
        Dim columnD = New ColumnHeader
        With localListView
            .Location = New System.Drawing.Point(inHPos, inVPos)
            .Name = inBoxName
            .Size = New System.Drawing.Size(inWidth, inHeight)
            ' Every box built here gets tab index 12, whatever else is already on the form.
            .TabIndex = 12
            .UseCompatibleStateImageBehavior = False
            .View = View.Details
        End With

        ' On XP Home the selection caption sits in the first column and Name in the second.
        ' Elsewhere the selection caption leads and the second column reads Full Name.
        If (My.Settings.osName = "XP Home") Then
            localListView.Columns.AddRange(New ColumnHeader() {columnU, columnH, columnD})
            columnH.Text = "Name"
            columnH.Width = 172
            If (inBoxName = "AdminUserListBox") Then
                columnU.Text = "Select PC User"
            Else
                columnU.Text = "Select PC Sitter Account"
            End If
            columnD.Text = "Desc"
        Else
            localListView.Columns.AddRange(New ColumnHeader() {columnH, columnU, columnD})
            If (inBoxName = "AdminUserListBox") Then
                columnH.Text = "Select PC User"
            Else
                columnH.Text = "Select PC Sitter Account"
            End If
            columnH.Width = 172
            columnU.Text = "Full Name"

        End If
        ' This applies to both branches. Only columnH gets an explicit width of 172.
        columnD.Text = "Desc"
        inForm.Controls.Add(localListView)
        initBox = localListView

    End Function
    Private Sub ClickListItem(ByVal sender As Object, ByVal e As System.EventArgs)
        ' TESTING:
        MsgBox("You clicked List-" & sender.name)
    End Sub

 End Class
