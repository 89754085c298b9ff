''' <summary>
''' Reads the saved output of a per-account `net user` query into a text control and keeps the
''' parsed logon hours in module-level state. When the account's text file is missing, getFile
''' creates it through getSystemUserHours and then calls itself again to parse it. For the report
''' control it copies lines except completion messages; for any other control it keeps only
''' logon-hour lines and passes them to setLogonHours, which splits them into one array per weekday.
''' The getters read that shared state, so getFile must run first.
''' </summary>
Module m_runBatch_old

    Dim sunHours As String()
    Dim monHours As String()
    Dim tuesHours As String()
    Dim wedHours As String()
    Dim thursHours As String()
    Dim friHours As String()
    Dim satHours As String()

    Dim allHours As String
    Dim lastWriteTime As String

    Dim logHoursArrlst As New ArrayList
    Dim i = Nothing

    Public Function getFile(ByVal inFileName As String, ByVal inObject As Object) As Boolean

        Dim valuePos As Integer

        Dim txtFileName As String = inFileName

        Dim accountName, sLine As String
        Dim logDayCtr As Integer = 0
        Dim arrlst As New ArrayList

        Dim objType = inObject.Name
        ' The account name is the file name without ".txt", so inFileName must be the account name
        ' plus that extension for the query below to name the right account.
        accountName = Trim(inFileName.Replace(".txt", ""))

        Try

            ' Is file already there?
            If System.IO.File.Exists(txtFileName) = True Then

                setFileData(inFileName)
                ' Enter the new data into the object.
                If inObject.Text = Nothing Then
                    Dim objStreamReader As New System.IO.StreamReader(txtFileName)

                    While objStreamReader.Peek <> -1
                        If objType = "rtbReport" Then
                            sLine = objStreamReader.ReadLine().Replace("  ", ".")

                            If sLine.Contains("completed") = False And _
                               sLine.Contains("successfully") = False Then
                                inObject.Text += sLine + vbLf

                            End If

                        Else

                            sLine = objStreamReader.ReadLine().Replace("  ", ",") 'replace two spaces with ','

                            ' And binds tighter than Or, so a line is kept if it contains "Logon
                            ' hours", or if it contains both "PM" and "-".
                            If InStr(sLine, "Logon hours") <> 0 Or sLine.Contains("PM") = True And sLine.Contains("-") = True Then

                                ' Double spaces were turned into commas, so the text after the
                                ' last comma is the final column; with no comma LastIndexOf gives
                                ' -1, and the +1 keeps the whole line.
                                valuePos = sLine.LastIndexOf(",") + 1

                                ' get rid of all the ones we do not care about.
                                sLine = Trim(sLine.Substring(valuePos))

                                ' format and display "clean" information
                                Dim temp = sLine.Replace(" ", "|")

                                ' A kept value such as "Sunday 8:00 AM - 5:00 PM" is stored as
                                ' "Sunday|8:00|AM|-|5:00|PM", so fields 1 and 4 hold the times and
                                ' 2 and 5 the markers that setTabControls reads.
                                arrlst.Add(temp)

                                ' Only the displayed text is replaced; the list keeps the original
                                ' value, so setLogonHours still sees "All".
                                If sLine.Contains("All") = True Then

                                    sLine = "This user can login anytime."

                                End If

                                '* this is the data that fills the user interface. ******************
                                '*******************************************************************
                                inObject.Text += sLine + vbLf
                                '*******************************************************************

                            End If

                        End If
                    End While

                    objStreamReader.Close()
                    ' The hours read are handed on to the per-day arrays.
                    setLogonHours(arrlst)

                End If

            Else  ' Get a new txt file.
                ' The redirection writes the query output to the same file name, so once it exists
                ' the call below takes the parsing branch and goes no deeper.
                Dim cmd As String = "net user " + accountName + " > " + txtFileName

                Call getSystemUserHours(cmd)

                If System.IO.File.Exists(txtFileName) = True Then
                    getFile(txtFileName, inObject)
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Every day array is cleared first, so a day with no entry reads as Nothing rather than an
    ''' earlier account's value. An entry containing "All" sets only the all-hours message;
    ''' otherwise it fills the array of each day it names, and a later entry for the same day
    ''' replaces an earlier one.
    ''' </summary>
    Private Sub setLogonHours(ByVal inArrayList As Object)
        sunHours = Nothing
        monHours = Nothing
        tuesHours = Nothing
        wedHours = Nothing
        thursHours = Nothing
        friHours = Nothing
        satHours = Nothing
        allHours = Nothing
        Dim hoursArrlst As ArrayList = Nothing

        For i As Object = 0 To inArrayList.Count - 1

            If InStr(inArrayList(i), "All") Then

                allHours = "All Hours Allowed. No Limitations"

            Else

                If InStr(inArrayList(i), "Sunday") Then
                    sunHours = inArrayList(i).Split("|")
                End If

                If InStr(inArrayList(i), "Monday") Then

                    monHours = inArrayList(i).Split("|")

                End If

                If InStr(inArrayList(i), "Tuesday") Then

                    tuesHours = inArrayList(i).Split("|")

                End If

                If InStr(inArrayList(i), "Wednesday") Then

                    wedHours = inArrayList(i).Split("|")

                End If

                If InStr(inArrayList(i), "Thursday") Then

                    thursHours = inArrayList(i).Split("|")

                End If

                If InStr(inArrayList(i), "Friday") Then

                    friHours = inArrayList(i).Split("|")

                End If

                If InStr(inArrayList(i), "Saturday") Then

                    satHours = inArrayList(i).Split("|")

                End If

            End If

        Next

        logHoursArrlst = inArrayList


    End Sub

    Public Sub setAllHours(ByVal inString As Object)

        allHours = inString

    End Sub

    Public Function getAllHours() As String

        Return allHours

    End Function

    Private Sub setSunHours(ByVal inStringArray As Object)

        sunHours = inStringArray

    End Sub

    ''' <summary>
    ''' If Sunday was never set or has fewer than six fields, indexing in setTabControls throws, and
    ''' Nothing is returned.
    ''' </summary>
    Public Function getSunHours() As String()

        Try

            setTabControls()

            Return sunHours

        Catch ex As Exception

            Return Nothing

        End Try

    End Function

    Private Sub setMonHours(ByVal inStringArray As Object)

        monHours = inStringArray

    End Sub

    Public Sub setFileData(ByVal inFileName As Object)

        lastWriteTime = System.IO.File.GetLastWriteTime(inFileName)

    End Sub

    Public Function getFileData() As String

        Return lastWriteTime

    End Function

    ''' <summary>
    ''' Edits sunHours in place: removing ":" and then "00" turns "8:00" into "800" and then "8",
    ''' and "12:00" into "12".
    ''' </summary>
    Private Sub setTabControls()

        sunHours(1) = sunHours(1).Replace(":", "")
        sunHours(1) = sunHours(1).Replace("00", "")

        If sunHours(2) = "AM" Then

        End If

        sunHours(4) = sunHours(4).Replace(":", "")
        sunHours(4) = sunHours(4).Replace("00", "")

        If sunHours(5) = "AM" Then

        End If


    End Sub


End Module
