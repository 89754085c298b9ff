' Builds a standalone HTML logon/logoff report from a list of event-log entries and writes it to a
' file, with a second function that writes an empty page in the same style. writeFile emits a
' style block, then an inline script defining richToolTip, then a table whose rows come from
' splitting each entry into parts. The first part becomes the Type column, the last part becomes
' Date/Time, and the parts in between become Details. Recognised event phrases in the first part
' are wrapped in links that call richToolTip to show an explanatory popup.
Imports System.IO
Imports Microsoft.Win32

Public Class clsHTMLGenEvtLog
    Dim fileObject As StreamReader 'To read in information
    Dim fileWriters As StreamWriter
    Private clsUserSettings As New clsSettingsFile
    Public Function writeFile(ByVal inUser As String, ByVal inUserTag As String, ByVal inFileName As String, ByVal inLogData As ArrayList) As Boolean
        'Private Declarations
        ' FileMode.Create empties an existing file, so the seek to the end below leaves the write
        ' position at zero.
        Dim fs As New FileStream(inFileName, FileMode.Create, FileAccess.Write)
        Dim fw As StreamWriter
        ' Absolute path to the watermark image beside the executable. It is written into the CSS
        ' url() as is, so the page only finds it on the machine that generated the report.
        Dim watermarkFile = System.Windows.Forms.Application.StartupPath + "\Resources\pc_sitter_watermark.gif"
        Dim mUrl, wcPath, idVal As Object
        Dim myLine As Object
        Dim i As Object

        Dim tmpBoolean As Boolean

        idVal = Nothing
        wcPath = Nothing
        fw = New StreamWriter(fs)
        fw.BaseStream.Seek(0, SeekOrigin.End)
        fw.WriteLine("<HTML>")
        fw.WriteLine("<TITLE>PC Sitter Logoff Monitor</TITLE>")
        fw.WriteLine("<STYLE>")
        fw.WriteLine("body{margin: 8%;")
        fw.WriteLine("background-color: gray;}")
        fw.WriteLine("table{")
        fw.WriteLine("background-repeat: repeat-x;")
        fw.WriteLine("background-position: center right;")
        fw.WriteLine("background-image:")
        fw.WriteLine("url('" & watermarkFile & "')")
        fw.WriteLine("}")
        fw.WriteLine("</STYLE>")
        fw.WriteLine("<SCRIPT language='javascript'>")
        fw.WriteLine("var oPopup = window.createPopup();")


        fw.WriteLine("function richToolTip(message){")
        ' Estimates the popup width from the message length. A 40-character message gives 40*2+22
        ' = 102 pixels.
        fw.WriteLine("var messageWidth = (message.length * 2) + 22;")
        fw.WriteLine("var lefter = event.x;")
        fw.WriteLine("var topper = event.y + 10;")

        fw.WriteLine("var styler = '<div style=""'")
        fw.WriteLine("styler += 'width:100%;'")
        fw.WriteLine("styler += 'height:100%;'")
        fw.WriteLine("styler += 'border:3px double white;'")
        fw.WriteLine("styler += 'font:normal 10pt tahoma;'")
        fw.WriteLine("styler += 'filter:progid:DXImageTransform.Microsoft.Gradient(GradientType=0, StartColorStr=gray, EndColorStr=yellow);'")
        fw.WriteLine("styler += 'padding:3px'")
        fw.WriteLine("styler += '"">'")

        fw.WriteLine("//split message at comma")
        ' The tooltip text is split at commas. The first piece is shown as a plain list item and
        ' every later piece as a link to itself. A comma inside the wording would therefore be
        ' treated as a link.
        fw.WriteLine("outRow = message.split("","");")
        fw.WriteLine("for (i = 0; i < outRow.length; i++){")
        fw.WriteLine("if (i == 0){")
        fw.WriteLine("styler += '<li>' + outRow[i] + '</li>';")
        fw.WriteLine("}")
        fw.WriteLine("else{")
        fw.WriteLine("styler += ""<li>Visit <a href='""+ outRow[i] +""' target='_blank'>""+ outRow[i] +""</a> for more info.</li>"";")
        fw.WriteLine("}")
        fw.WriteLine("}")
        fw.WriteLine("styler += '</div>';")


        fw.WriteLine("oPopup.document.body.innerHTML = styler;")
        fw.WriteLine("oPopup.show(lefter, topper, messageWidth, 125, document.body);")
        fw.WriteLine("}")

        fw.WriteLine("</SCRIPT>")

        fw.WriteLine("<BODY>")
        fw.WriteLine("<TABLE border=0 width=""100%"" bgcolor=white >")
        fw.WriteLine("<!--Header-->")
        fw.WriteLine("<THEAD height=10% >")
        fw.WriteLine("<TR>")
        If My.Settings.osName = "XP Home" Then
            fw.WriteLine("<TD colspan=8><H2>LogOn/LogOff <BR>Report For " & System.Net.WebUtility.HtmlEncode(inUserTag) & " </H2>")
        Else
            fw.WriteLine("<TD colspan=8><H2>LogOn/LogOff <BR>Report For " & System.Net.WebUtility.HtmlEncode(inUserTag) & " </H2>")
        End If

        ' The count shown is the number of entries passed in, including entries whose parts
        ' produce no Details text.
        fw.WriteLine("<i>Total = " & inLogData.Count & "</i>")
        fw.WriteLine("<HR></TD>")
        fw.WriteLine("</TR>")
        fw.WriteLine("</THEAD>")


        ' With no entries, no column headers or TBODY opening tag are written, and a message row
        ' is written instead.
        If inLogData.Count > 0 Then

            fw.WriteLine("<!--Table Col Header-->")
            fw.WriteLine("<TR>")
            fw.WriteLine("<TH width='10%' align=left style='font-weight:bold;' bgcolor=#DADADA >Type</TH>")
            fw.WriteLine("<TH width='10%' align=left style='font-weight:bold;' bgcolor=#DADADA >Date/Time</TH>")
            fw.WriteLine("<TH width='30%' align=left style='font-weight:bold;' bgcolor=#DADADA >Details</TH>")
            fw.WriteLine("</TR>")

            fw.WriteLine("<!--Data-->")
            fw.WriteLine("<!--ROSEYBROWN = #CF898A-->")
            fw.WriteLine("<TBODY bgcolor='#7FAAC9'>" & vbTab)

            mUrl = 0

            For i = 0 To inLogData.Count - 1

                fw.WriteLine("<TR>")
                ' Each entry is split into parts at line breaks. The three loops below all index
                ' this same array, so its part count sets where each piece lands. With three
                ' parts, index 0 goes to Type, index 2 to Date/Time and index 1 to Details.
                myLine = inLogData.Item(i).Split(vbNewLine)

                'my row text
                fw.WriteLine("<TD>")
                For idVal = 0 To myLine.length - 1
                    ' Only the first part is examined. Tabs and every colon are stripped before
                    ' matching, so "Logon Failure:" still matches "Logon Failure". Matching is
                    ' case-sensitive and follows the ElseIf order, so the first phrase found wins.
                    If idVal = 0 Then
                        'Logon failure = 530
                        If myLine(idVal).Replace(vbTab, "").ToString.Replace(":", "").Contains("Logon Failure") Then

                            mUrl = "http://www.microsoft.com/technet/support/ee/SearchResults.aspx?Type=0&Message=" & 530

                            ' The explanation and mUrl are joined by a comma so richToolTip
                            ' renders the second piece as a link. The other branches pass text
                            ' without a comma and get a single item.
                            fw.WriteLine("<a href='#' onclick=""richToolTip('The user account and password are correct; however the logon attempt failed because it occurred outside the hours that the user is allowed to log on.," & mUrl & "')"">")
                            ' The displayed text is HTML-encoded, while the tooltip strings above
                            ' are fixed literals that need no encoding.
                            fw.WriteLine(System.Net.WebUtility.HtmlEncode(myLine(idVal).Replace(vbTab, "").ToString.Replace(":", "")))
                            fw.WriteLine("</a>")
                            'A logon session was successfully created for the user. = 528
                        ElseIf myLine(idVal).Replace(vbTab, "").ToString.Replace(":", "").Contains("Successful Logon") Then

                            mUrl = "http://www.microsoft.com/technet/support/ee/SearchResults.aspx?Type=0&Message=" & 528

                            fw.WriteLine("<a href='#' onclick=""richToolTip('A logon session was successfully created for the user.')"">")
                            fw.WriteLine(System.Net.WebUtility.HtmlEncode(myLine(idVal).Replace(vbTab, "").ToString.Replace(":", "")))
                            fw.WriteLine("</a>")
                            'User Logoff  = 538
                        ElseIf myLine(idVal).Replace(vbTab, "").ToString.Replace(":", "").Contains("User Logoff") Then

                            mUrl = "http://www.microsoft.com/technet/support/ee/SearchResults.aspx?Type=0&Message=" & 538

                            fw.WriteLine("<a href='#' onclick=""richToolTip('Indicates that a user has logged off.')"">")
                            fw.WriteLine(System.Net.WebUtility.HtmlEncode(myLine(idVal).Replace(vbTab, "").ToString.Replace(":", "")))
                            fw.WriteLine("</a>")
                            'User initiated logoff = 551
                        ElseIf myLine(idVal).Replace(vbTab, "").ToString.Replace(":", "").Contains("User initiated logoff") Then

                            mUrl = "http://www.microsoft.com/technet/support/ee/SearchResults.aspx?Type=0&Message=" & 551

                            fw.WriteLine("<a href='#' onclick=""richToolTip('This user logged off the system.')"">")
                            fw.WriteLine(System.Net.WebUtility.HtmlEncode(myLine(idVal).Replace(vbTab, "").ToString.Replace(":", "")))
                            fw.WriteLine("</a>")
                        Else
                            ' Unrecognised first parts are still shown, without a tooltip link.
                            fw.WriteLine(System.Net.WebUtility.HtmlEncode(myLine(idVal).Replace(vbTab, "").ToString.Replace(":", "")))
                        End If

                    End If
                Next
                fw.WriteLine("</TD>")
                'my row time date

                fw.WriteLine("<TD>")
                For idVal = 0 To myLine.length - 1
                    ' Only the last part is written. If an entry has a single part, that part is
                    ' index 0 and also the last, so it appears in both Type and Date/Time and
                    ' Details stays empty.
                    If idVal = myLine.length - 1 Then

                        ' Only the literal "Time:" prefix is removed here, so colons inside the
                        ' time value survive, unlike in the Type column.
                        fw.WriteLine(System.Net.WebUtility.HtmlEncode(myLine(idVal).Replace(vbTab, "").ToString.Replace("Time:", "")) & "<BR>")

                    End If
                Next

                fw.WriteLine("</TD>")

                'my row data

                fw.WriteLine("<TD>")
                For idVal = 0 To myLine.length - 1
                    ' Middle parts only: the first and last are excluded, and parts of length 0 or
                    ' 1 are skipped, which drops blank or stray separator lines. Colons get a
                    ' following space for readability, so "Domain:x" becomes "Domain: x".
                    If myLine(idVal).ToString.Length() > 1 And idVal <> 0 And idVal <> myLine.length - 1 Then

                        fw.WriteLine(System.Net.WebUtility.HtmlEncode(myLine(idVal).Replace(vbTab, "").ToString.Replace(":", ": ")) & "<BR>")

                    End If
                Next

                fw.WriteLine("</TD>")
                fw.WriteLine("</TR>")
            Next
        Else
            ' The no-data message differs by the osName setting. Other systems also get
            ' instructions and a link to a bitmap beside the executable.
            If My.Settings.osName = "XP Home" Then
                fw.WriteLine("<TR><TD><b>No log information found.</b><BR><BR>")
            Else

                wcPath = My.Application.Info.DirectoryPath & "\event_log.bmp"

                fw.WriteLine("<TR><TD><b>No log information found.</b><BR><BR>Please make sure your system's audit event logging is turned on. <BR><BR>To turn on Logon/Logoff Monitoring, go to: <li>Control Panel</li> <li>Administrative Tools </li> <li>Local Security Policy</li> <BR>and set these <a href='" + wcPath + "'>exact settings for each policy.</a></TD></TR>")
            End If
        End If


        fw.WriteLine("<!--Extra Rows-->")
        fw.WriteLine("<TR></TR>")
        fw.WriteLine("<TR></TR>")
        fw.WriteLine("<TR></TR>")
        fw.WriteLine("<TR></TR>")
        fw.WriteLine("<TR></TR>")

        fw.WriteLine("</TBODY>")

        fw.WriteLine("<!--Footer-->")
        fw.WriteLine("<TFOOT align=center height=5% style='font-size: smaller;'>")
        fw.WriteLine("<TR>")
        ' The footer is stamped with the local date and time at generation, formatted by the
        ' current culture.
        fw.WriteLine("<TD colspan=8><hr>Created: " & Now() & "<BR>(c) <a href='http://www.homewatch.example'>PC Sitter</a> Report Generator 2006<hr></TD>")
        fw.WriteLine("</TR>")
        fw.WriteLine("</TFOOT>")
        fw.WriteLine("</TABLE>")
        fw.WriteLine("<DIV ID=""oToolTip"" STYLE=""display:none;""></DIV>")

        fw.WriteLine("</BODY>")
        fw.WriteLine("</HTML>")
        ' Closing the writer flushes the buffered text and closes the underlying FileStream.
        ' Nothing here catches exceptions, so an unwritable path surfaces as an exception from the
        ' FileStream constructor rather than as a False result.
        fw.Close()
        tmpBoolean = True

        Return tmpBoolean

    End Function

    Public Function writeBlankFile(ByVal inFileName As String) As Boolean
        ' Creating the stream truncates any existing file, the same way writeFile does.
        Dim fs As New FileStream(inFileName, FileMode.Create, FileAccess.Write)
        Dim fw As StreamWriter

        fw = New StreamWriter(fs)
        fw.BaseStream.Seek(0, SeekOrigin.End)
        ' Writes only the gray page style with an empty body, giving a placeholder page that
        ' matches the report's look.
        fw.WriteLine("<HTML>")
        fw.WriteLine("<TITLE>PC Sitter Report</TITLE>")
        fw.WriteLine("<STYLE>")
        fw.WriteLine("body{margin: 8%;")
        fw.WriteLine("background-color: gray;}")
        fw.WriteLine("</STYLE>")
        fw.WriteLine("<BODY>")
        fw.WriteLine("</BODY>")
        fw.WriteLine("</HTML>")
        fw.Close()
    End Function
End Class
