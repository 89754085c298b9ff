' Writes five batch files into the current working directory, but only when a system drive letter
' is available. The files cover copying into an install folder, shutting down, opening a start
' page and listing accounts. Each file is opened with FileMode.Create, so an earlier copy is
' overwritten. makeFiles returns True only after all five are written.
Imports System.IO

Public Class clsMakeBatchs
    Public Function makeFiles() As Boolean
        Dim copyBat = "copy_bat.bat"
        Dim getUserBat As String
        Dim alertFolder As String
        Dim mkShutdownFile = "run_shutdown.bat"
        Dim runStartPage = "run_text.bat"
        Dim runUserGroups As String
        ' Stays False unless the drive check passes, so an empty drive gives False after the error
        ' box.
        Dim rtn As Boolean
        runUserGroups = "run_grps_usrs.bat"
        ' This is an absolute path under the start folder, while the batch file names are relative
        ' and land in the working directory.
        alertFolder = Application.StartupPath & "\Shutdown\Alert\"
        Dim sysIn As New clsSystemInfo
        Dim sysDrive = sysIn.getSystemDrive
        getUserBat = "getuser.bat"
        If sysDrive <> "" Then
            Dim fs As New FileStream(mkShutdownFile, FileMode.Create, FileAccess.Write)
            Dim sw As New StreamWriter(fs)
            ' Create has just emptied the file, so this seek to the end stays at position zero.
            sw.BaseStream.Seek(0, SeekOrigin.End)
            sw.WriteLine("@echo off")
            sw.WriteLine("REM PC Sitter Version - " & My.Application.Info.Version.ToString)
            ' %1 is the batch's first argument, and -t 01 leaves one second before the shutdown
            ' starts.
            sw.WriteLine("shutdown -s -t 01 -c ""PC Sitter Shutdown. Hi, %1! You computer is shutting down.""")
            sw.Close()
            Dim fsFB As New FileStream(copyBat, FileMode.Create, FileAccess.Write)
            Dim swFB As New StreamWriter(fsFB)
            swFB.BaseStream.Seek(0, SeekOrigin.End)
            ' ControlChars.Lf adds a second line break after each command, leaving blank lines
            ' between them.
            swFB.WriteLine("mkdir """ & sysDrive & ":\program files\PC Sitter" & ControlChars.Quote & ControlChars.Lf)
            ' The copy commands use bare names, so copy_bat.bat must run from the folder where
            ' these files were written.
            swFB.WriteLine("copy run_shutdown.bat """ & sysDrive & ":\program files\PC Sitter" & ControlChars.Quote & ControlChars.Lf)
            swFB.WriteLine("copy run_text.bat """ & sysDrive & ":\program files\PC Sitter" & ControlChars.Quote & ControlChars.Lf)
            swFB.WriteLine("copy run_grps_usrs.bat """ & sysDrive & ":\program files\PC Sitter" & ControlChars.Quote & ControlChars.Lf)
            swFB.WriteLine("copy Ntrights.exe """ & sysDrive & ":\program files\PC Sitter" & ControlChars.Quote & ControlChars.Lf)
            swFB.WriteLine("copy " & """" & alertFolder & "*.*" & """" & " " & """" & sysDrive & ":\program files\PC Sitter" & ControlChars.Quote & ControlChars.Lf)
            swFB.Close()
            Dim fsRT As New FileStream(runStartPage, FileMode.Create, FileAccess.Write)
            Dim swRT As New StreamWriter(fsRT)
            swRT.BaseStream.Seek(0, SeekOrigin.End)
            ' Moves into the install folder that copy_bat.bat fills, then starts index.hta from
            ' there.
            swRT.WriteLine("cd """ & sysDrive & ":\Program Files\PC Sitter" & ControlChars.Quote)
            swRT.WriteLine("start index.hta")
            swRT.Close()
            Dim fsGU As New FileStream(runUserGroups, FileMode.Create, FileAccess.Write)
            Dim swGU As New StreamWriter(fsGU)
            swGU.BaseStream.Seek(0, SeekOrigin.End)
            ' The single > replaces the list file and >> appends the groups, so each run gives a
            ' fresh list.
            swGU.WriteLine("net users > list_grps_usrs.txt")
            swGU.WriteLine("net localgroup >> list_grps_usrs.txt")
            swGU.Close()
            Dim fsFU As New FileStream(getUserBat, FileMode.Create, FileAccess.Write)
            Dim swFU As New StreamWriter(fsFU)
            swFU.BaseStream.Seek(0, SeekOrigin.End)
            ' Writes the details of the account named by the first argument into a text file of
            ' the same name.
            swFU.WriteLine("net user %1 > %1.txt")
            swFU.WriteLine("exit")
            swFU.Close()
            rtn = True
        Else
            MsgBox("Problem making batch files. PC Sitter thinks your system drive is " & sysDrive, MsgBoxStyle.Critical, "PC Sitter Batch Files")
        End If
        Return rtn
    End Function
End Class
