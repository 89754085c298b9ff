''' <summary>
''' Runs shell commands for the account query and builds a table of one-hour labels.
''' getSystemUserHours hands its command to cmd /c and waits for it to finish. This lets getFile
''' find the redirected output file right after the call. createHashtable fills a Hashtable with 24
''' labels and passes it to createSortList.
''' </summary>
Module m_systemHours

    Public Sub setUserSelectedHours(ByVal inStringCmd As Object)

        Try

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' A command that is Nothing only brings up a message. Any other command runs hidden and is
    ''' waited for, so its output file is complete on return.
    ''' </summary>
    Public Sub getSystemUserHours(ByVal inStringCmd As Object)

        Try

            If inStringCmd = Nothing Then

                MsgBox("Please select command to run.")
                Exit Sub

            End If
            ' The command interpreter runs the line, so that its redirection writes the file.
            Shell("cmd /c " & inStringCmd, AppWinStyle.Hide, True)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Public Sub getSundayHours()

        Dim time As String
        time = "12:00 am"

    End Sub

    ''' <summary>
    ''' Keys rise by 100 from 0, each paired with the hour three hours later: key 0 is "3am-4am",
    ''' 800 is "11am-12pm" and 2000 is "11pm-12am".
    ''' </summary>
    Public Sub createHashtable()

        Dim daily As New Hashtable
        Dim k As Object = Nothing
        Dim i As Object = 3
        Dim l As Object = 4
        Dim am As Object = "am"
        Dim pm As Object = "pm"
        Dim j = 0
        Dim time As Object

        Do

            If j = 0 Then
                ' Only this first key is the string "000"; later keys come from CInt(k) + 100 and
                ' are integers.
                k = "000"
                time = i.ToString + am + "-" + l.ToString + am
            Else

                If l >= 12 Then

                    k = CInt(k) + 100

                    time = i.ToString + am + "-" + l.ToString + pm

                Else

                    k = CInt(k) + 100

                    time = i.ToString + am + "-" + l.ToString + am

                End If

            End If

            daily.Add(k, time)

            i += 1
            l += 1

            j += 1
        Loop Until j = 9

        '' Pm Hours
        i = 12
        l = 1
        j = 9
        Do

            If i > 12 Then
                i = 1
                k = CInt(k) + 100
                time = i.ToString + pm + "-" + l.ToString + pm

            ElseIf l = 12 Then
                k = CInt(k) + 100
                time = i.ToString + pm + "-" + l.ToString + am

            Else
                k = CInt(k) + 100
                time = i.ToString + pm + "-" + l.ToString + pm

            End If

            ' The late-bound comparison matches the integer keys numerically, and l wraps from 13
            ' to 1. This rewrites key 2100 as "12am-1am", 2200 as "1am-2am" and 2300 as "2am-3am".
            If k = "2100" Or k = "2200" Or k = "2300" Then

                If l > 12 Then l = 1
                time = i.ToString + am + "-" + l.ToString + am

            End If


            daily.Add(k, time)

            i += 1
            l += 1

            j += 1
        Loop Until j = 24

        createSortList(daily)

    End Sub

    Public Sub showHashtable(ByVal inHash As Hashtable)

        Dim enumerator As IDictionaryEnumerator = inHash.GetEnumerator()
        While enumerator.MoveNext()
            If enumerator.Key.ToString <> Nothing _
            And enumerator.Value.ToString <> Nothing Then
                MsgBox(enumerator.Key.ToString)
            End If

        End While

    End Sub


    Public Sub createSortList(ByVal inHash As Hashtable)

        Dim sortedLst As New SortedList
        Dim enumerator As IDictionaryEnumerator = inHash.GetEnumerator()

        While enumerator.MoveNext()

            If enumerator.Key.ToString <> Nothing And enumerator.Value.ToString <> Nothing Then

                ' CInt turns "000" into 0, so all 24 entries sort numerically.
                sortedLst.Add(CInt(enumerator.Key.ToString), enumerator.Value.ToString)

            End If

        End While

        Dim enumerator_1 As IDictionaryEnumerator = sortedLst.GetEnumerator()

        While enumerator_1.MoveNext()

            If enumerator_1.Key.ToString <> Nothing And enumerator_1.Value.ToString <> Nothing Then

            End If

        End While

        If sortedLst.Contains(0) Then

            MsgBox(sortedLst(0))

        End If


    End Sub

End Module
