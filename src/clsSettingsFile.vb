Imports System.IO

''' <summary>
''' Holds one local account's details, parsed from the text file the account utility writes. Every
''' field is kept as display text, except the logon hours (a list) and the group names (an array).
''' </summary>
Public Class clsSettingsFile
    Private clsLog As New clsLog
    Private fileObject As StreamReader

    Private fullArrayValue As New ArrayList
    Private userNameValue As String
    Private fullNameValue As String
    Private commentValue As String
    Private userCommentValue As String
    Private countryCodeValue As String
    Private accActiveValue As String
    Private accExpValue As String
    Private pwLastSetValue As String
    Private pwExpValue As String
    Private pwChangeableValue As String
    Private pwExpReqValue As String
    Private pwMayChangeValue As String
    Private lastLogonValue As String
    Private logonHrsAllowedValue As New ArrayList
    Private groupsBelongValue As String
    Private groupsBelongArrValue() As String

    Public Function openFile(ByVal inFileName As String, ByVal inUser As String) As Boolean
        'get user info, write out to file, desired file name, given user name and boolean response to indicate successful execution
        'set user lists object
        Dim aModAcct As cls_ModifyUserAcct = m_dynUserList.cls_ModifyUserAcct
        Dim batCommand As String = Nothing

        'batch file calls utility to write contents of user acct to outputfile
        batCommand = "getuser.bat """ + Replace(inUser, """", "") + """"

        ' Double quotes are stripped from the name so it stays one quoted argument to getuser.bat.
        ' This returns True only when the batch run succeeds and the output file exists.
        If aModAcct.runBatchCommands(batCommand) Then
            If File.Exists(inFileName) = True Then
                ' The reader stays open in fileObject for readFile. The caller must call closeFile
                ' afterwards.
                fileObject = New StreamReader(inFileName)
                openFile = True

            Else
                openFile = False
            End If
        Else
            openFile = False
        End If

        aModAcct = Nothing
    End Function

    Private Function writeFile(ByVal inFileName As String) As Boolean
        ' FileMode.Create empties any existing file, so the seek to the end below always lands at
        ' position zero.
        Dim fs As New FileStream(inFileName, FileMode.Create, FileAccess.Write)
        Dim arq As New StreamWriter(fs)
        arq.BaseStream.Seek(0, SeekOrigin.End)
        'rest of operations
        arq.WriteLine("<HTML>")
        arq.Close()
    End Function

    ''' <summary>
    ''' Every pair of spaces becomes a comma, so a value is the text after the last comma. For
    ''' example, "User name" then four spaces then "bob" becomes "User name,,bob", and
    ''' LastIndexOf(",") + 1 picks out "bob". Single spaces inside labels and values are left alone.
    ''' </summary>
    Public Sub readFile()
        'read output file from net user username, populate values and clean up data as appropriate
        Dim tempArray As New ArrayList
        Dim tempBufArray() As String = Nothing
        Dim strLine As String
        Dim strValue As Object
        Dim dayName As Object
        Dim startTime As Date
        Dim stopTime As Date
        Dim indexPos As Integer

        Dim strDate As Object
        Dim itemArray As Object

        Try
            'read in a series of txt (well formated) created by user acct utility 
            Do While fileObject.Peek <> -1
                'read first line of file
                strLine = fileObject.ReadLine.Replace("  ", ",")
                'read entire contents of net user out put file and loop through until local group (last line) is read

                'first column Local Group that starts with asterisks (not include this)
                'use this as starting point and index into string from last section
                If strLine.Contains("Local Group") Then
                    'Replace the first asterisk
                    Dim groupsLine As String
                    ' Commas are removed before the split on "*", so each group name is one
                    ' element. Element 0 holds the label text before the first asterisk.
                    groupsLine = strLine.Replace(",", "")
                    'Split the string into substrings by asterisk and fill the array
                    tempBufArray = groupsLine.Split("*")
                    'Use the last two strings in the array--- these should be local group memberships
                    GroupsBelongArr = tempBufArray
                    'index into string
                    indexPos = strLine.IndexOf("*") + 1

                    'trim line read from temp file and assign to variable in array for display in UI 
                    strLine = Trim(strLine.Substring(indexPos))
                    'strip out commas from string; the groups are listed as "Administrators, Users"
                    strValue = Trim(strLine.Replace(",", "").Replace(" *", "*")).Replace("*", ", ")

                    'second to last column that has logon times and days
                    'if less than encounter  -- / results in starting and ending times appended
                    ' Further ranges come on lines with no label, which start with a comma here.
                ElseIf strLine.Contains("hours allowed") Or (strLine.StartsWith(",") And strLine.Contains("-")) Then
                    'index into string
                    indexPos = strLine.LastIndexOf(",") + 1
                    'trim line read from temp file and assign to variable in array for display in UI 
                    strLine = Trim(strLine.Substring(indexPos))

                    ' "All" and "None" are kept as they are. Only explicit ranges are split up and
                    ' reformatted.
                    If strLine.Contains("All") Or strLine.Contains("None") Then
                    Else
                        'index into string based on spaces
                        itemArray = strLine.Split(" ")

                        ' The range must have day, start time, AM/PM, "-", stop time, AM/PM as
                        ' space-separated items. Item 3 is the dash and is skipped. Joining the
                        ' time and AM/PM (for example "8:00" + "AM") gives text that converts to a
                        ' Date.
                        dayName = itemArray(0)
                        startTime = itemArray(1) + itemArray(2)

                        stopTime = itemArray(4) + itemArray(5)

                        ' Format "t" gives the short time in the current culture. An input of
                        ' "Monday 8:00 AM - 5:00 PM" comes out in the same shape.
                        strLine = dayName + " " + Format(startTime, "t") + " - " + Format(stopTime, "t")
                    End If

                    ' Each hours line is added here. getAllValues shows only the first one.
                    LogonHrsAllowed.Add(strLine)
                    ' Only the first hours line takes a place in the list below.
                    If LogonHrsAllowed.Count > 1 Then Continue Do

                    strValue = strLine

                    'add contents to a temp array for processing - pull out results and assign to variables in array for display in UI
                Else
                    'date variables
                    Dim lastLog As Date = Nothing

                    If strLine.Contains("Password last set") Or strLine.Contains("Last logon") _
                    Or strLine.Contains("Comments") Or strLine.Contains("Password expires") Then

                        'verify format returned from net user could be diff
                        If strLine.Contains("Never") Then
                            'index into string
                            indexPos = strLine.LastIndexOf(",") + 1
                            'trim line read from temp file and assign to variable in array for display in UI 
                            strLine = Trim(strLine.Substring(indexPos))
                        Else
                            'index into string
                            indexPos = strLine.LastIndexOf(",") + 1
                            'trim line read from temp file and assign to variable in array for display in UI 
                            strLine = Trim(strLine.Substring(indexPos))

                            ' tmpStr(0) is the date text, kept as it is. The rest is the time with
                            ' its AM/PM, which goes through CDate and the current culture. A value
                            ' that does not convert throws, and the catch below logs it.
                            Dim tmpStr = Split(strLine, " ")
                            strDate = CDate(strLine.Substring(tmpStr(0).Length))
                            lastLog = Format(CDate(strDate), "t")
                            strLine = tmpStr(0) + " (mm/dd/yyyy) " + lastLog

                        End If

                    Else
                        'index into string
                        indexPos = strLine.LastIndexOf(",") + 1
                        'trim line read from temp file and assign to variable in array for display in UI 
                        strLine = Trim(strLine.Substring(indexPos))
                    End If

                    strValue = strLine

                End If


                ' Exactly one entry is added per line read, blank and header lines included, but for
                ' the further logon hours lines. The fixed indexes below depend on this order.
                tempArray.Add(strValue)
            Loop
        Catch eSys As Exception
            ' After an error, reading stops but the method goes on. tempArray keeps only the lines
            ' read so far, so the indexing below throws if fewer than 23 entries were collected.
            clsLog.writeLine("System Error. In clsSettingsFile.readFile(). If invalid date error, incoming date cannot be  converted from US to non-US." + eSys.Message + eSys.StackTrace)
            clsLog.writeLine("Error Message: " + eSys.Message)
            clsLog.writeLine("Error StackTrace: " + eSys.StackTrace)
        End Try

        ' These indexes follow the line order of the utility's output. Entries 7, 13 to 17 and 19
        ' to 21 are not copied to a property. The logon hours come from LogonHrsAllowed, not from
        ' this list.
        UserName = tempArray(0)
        FullName = tempArray(1)
        Comment = tempArray(2)
        UserComment = tempArray(3)
        CountryCode = tempArray(4)
        AccActive = tempArray(5)
        AccExp = tempArray(6)
        PwLastSet = tempArray(8)
        PwExp = tempArray(9)
        PwChangeable = tempArray(10)
        PwExpReq = tempArray(11)
        PwMayChange = tempArray(12)
        LastLogon = tempArray(18)
        GroupsBelong = tempArray(22)
        FullArray = tempArray
    End Sub

    Public Function getColumnNames() As String()
        ' There are 15 names, indexes 0 to 14. They are in the same order as getAllValues and
        ' getColumnDesc, so the three must change together.
        Dim columnNames As String() = New String(14) {}
        columnNames(0) = "User Name"
        columnNames(1) = "Full Name"
        columnNames(2) = "Comment"
        columnNames(3) = "User's Comment"
        columnNames(4) = "Country Code"
        columnNames(5) = "Account Active"
        columnNames(6) = "Account Expires"
        columnNames(7) = "Password Last Set"
        columnNames(8) = "Password Expires"
        columnNames(9) = "Password Changeable"
        columnNames(10) = "Password Required"
        columnNames(11) = "User May Change Password"
        columnNames(12) = "Last Logon"
        columnNames(13) = "Logon Hours Allowed"
        columnNames(14) = "Local Group Memberships"
        Return columnNames
    End Function

    Public Function getAllValues() As String()
        Dim allValues As String() = New String(14) {}
        allValues(0) = UserName
        allValues(1) = FullName
        allValues(2) = Comment
        allValues(3) = UserComment
        allValues(4) = CountryCode
        allValues(5) = AccActive
        allValues(6) = AccExp
        allValues(7) = PwLastSet
        allValues(8) = PwExp
        allValues(9) = PwChangeable
        allValues(10) = PwExpReq
        allValues(11) = PwMayChange
        allValues(12) = LastLogon
        ' This throws if no logon hours line was parsed.
        allValues(13) = LogonHrsAllowed(0)
        allValues(14) = GroupsBelong

        Return allValues
    End Function

    Public Function getColumnDesc(ByVal inColumnName As Object) As String
        Dim colNames As String() = New String(14) {}
        Dim aReturn As String = Nothing
        colNames(0) = "Specifies a user's account name rather than a full name."
        colNames(1) = "Specifies a user's full name rather than a user name."
        colNames(2) = "Provides a descriptive comment about the user's account. " + vbCrLf + "This comment can have as many as 48 characters."
        colNames(3) = "User's Comment."
        colNames(4) = "Uses the operating system Country/Region codes to implement the specified language files for a user's Help and error messages." + vbCrLf + "A value of 0 signifies the default Country/Region code."
        colNames(5) = "Is the account activate? If the account is not active, the user cannot gain access to the server." + vbCrLf + "The default is yes."
        colNames(6) = "Determines when the account will expire."
        colNames(7) = "The last time the user changed his/her password."
        colNames(8) = "Determines when the user's password will expire."
        colNames(9) = "Determines if the password can be changed."
        colNames(10) = "Specifies whether a user account must have a password. The default is yes."
        colNames(11) = "Determines if the user can change his/her password."
        colNames(12) = "The last time the user logged onto this computer."
        colNames(13) = "Specifies the times that users are allowed to use the computer. " + vbCrLf + "The value ALL means a user can always log on." + vbCrLf + "A NULL value (blank) means a user can never log on."
        colNames(14) = "The local groups the user belongs to."

        ' getColumnNames() builds a fresh array on each pass, and its entry i is compared
        ' late-bound with inColumnName. The method returns Nothing when no name matches.
        For i As Integer = 0 To colNames.Length - 1
            If inColumnName = getColumnNames(i) Then
                aReturn = colNames(i)
            End If
        Next
        Return aReturn
    End Function

    Public Sub closeFile()
        ' This throws if openFile never opened a reader.
        fileObject.Close()
    End Sub

    Public Property UserName() As String
        Get
            Return userNameValue
        End Get
        Set(ByVal aUserName As String)
            userNameValue = aUserName
        End Set
    End Property

    Public Property FullName() As String
        Get
            Return fullNameValue
        End Get
        Set(ByVal aFullName As String)
            fullNameValue = aFullName
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return commentValue
        End Get
        Set(ByVal aComment As String)
            commentValue = aComment
        End Set
    End Property

    Public Property UserComment() As String
        Get
            Return userCommentValue
        End Get
        Set(ByVal aUserComment As String)
            userCommentValue = aUserComment
        End Set
    End Property

    Public Property CountryCode() As String
        Get
            Return countryCodeValue
        End Get
        Set(ByVal aCountryCode As String)
            countryCodeValue = aCountryCode
        End Set
    End Property

    Public Property AccActive() As String
        Get
            Return accActiveValue
        End Get
        Set(ByVal anAccActive As String)
            accActiveValue = anAccActive
        End Set
    End Property

    Public Property AccExp() As String
        Get
            Return accExpValue
        End Get
        Set(ByVal anAccExp As String)
            accExpValue = anAccExp
        End Set
    End Property
    Public Property PwLastSet() As String
        Get
            Return pwLastSetValue
        End Get
        Set(ByVal aPwLastSet As String)
            pwLastSetValue = aPwLastSet
        End Set
    End Property

    Public Property PwExp() As String
        Get
            Return pwExpValue
        End Get
        Set(ByVal aPwExp As String)
            pwExpValue = aPwExp
        End Set
    End Property

    Public Property PwChangeable() As String
        Get
            Return pwChangeableValue
        End Get
        Set(ByVal aPwChangeable As String)
            pwChangeableValue = aPwChangeable
        End Set
    End Property
    Public Property PwExpReq() As String
        Get
            Return pwExpReqValue
        End Get
        Set(ByVal aPwExpReq As String)
            pwExpReqValue = aPwExpReq
        End Set
    End Property

    Public Property PwMayChange() As String
        Get
            Return pwMayChangeValue
        End Get
        Set(ByVal aPwMayChange As String)
            pwMayChangeValue = aPwMayChange
        End Set
    End Property

    Public Property LastLogon() As String
        Get
            Return lastLogonValue
        End Get
        Set(ByVal aLastLogon As String)
            lastLogonValue = aLastLogon
        End Set
    End Property

    Public Property LogonHrsAllowed() As ArrayList
        Get
            Return logonHrsAllowedValue
        End Get
        Set(ByVal aLogonHrsAllowed As ArrayList)
            logonHrsAllowedValue = aLogonHrsAllowed
        End Set
    End Property
    Public Property GroupsBelongArr() As String()
        Get
            Return groupsBelongArrValue
        End Get
        Set(ByVal aGroupsBelongArr As String())
            groupsBelongArrValue = aGroupsBelongArr
        End Set
    End Property

    Public Property GroupsBelong() As String
        Get
            Return groupsBelongValue
        End Get
        Set(ByVal aGroupsBelong As String)
            groupsBelongValue = aGroupsBelong
        End Set
    End Property

    Public Property FullArray() As ArrayList
        Get
            Return fullArrayValue
        End Get
        Set(ByVal aFullArrayValue As ArrayList)
            fullArrayValue = aFullArrayValue
        End Set
    End Property

End Class
