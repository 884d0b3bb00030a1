Imports Microsoft.Win32
Imports System.IO
Imports System.Net
Imports System.Management
Imports System.Web

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call starts the log afresh: any earlier file at LogPath is deleted before the header is
    ''' written.
    ''' </summary>
    Public Sub StartLog()

        'Deleting the older log (if any) prior to starting the current log.
        If My.Computer.FileSystem.FileExists(LogPath) Then
            My.Computer.FileSystem.DeleteFile(LogPath)
        End If

        'Pass the file path and append to the text already in the file through opentextFile
        FileLog = My.Computer.FileSystem.OpenTextFileWriter(LogPath, True)

        'Write to the log
        FileLog.WriteLine("Date: " & DateTime.Now)
        ' Version is declared without a type, so it is an Object and WriteLine writes its string
        ' form.
        FileLog.WriteLine(Version)
        FileLog.WriteLine(BuildDate)
        FileLog.WriteLine("Working Directory: " & AppDomain.CurrentDomain.BaseDirectory)

        'Close the file
        FileLog.Close()

    End Sub

    ''' <summary>
    ''' Posts the stored hardware and model fields as one form submission. Any exception, network
    ''' failures included, is swallowed, so the caller never learns whether it was sent.
    ''' </summary>
    Public Sub Telemetry()

        Try

            ' Each key names the form field that receives the value beside it, so changing a key
            ' moves that value to another field.
            Dim FormFields As New Specialized.NameValueCollection
            FormFields.Add("entry.1000071334", formVersion)
            FormFields.Add("entry.1786688965", formModelName)
            FormFields.Add("entry.1742795697", formBiosVersion)

            FormFields.Add("entry.672277243", formCPU)
            FormFields.Add("entry.1213847359", formGPU)
            FormFields.Add("entry.1221814804", formMemoryHuntResult)
            FormFields.Add("entry.1935456405", formMemoryHuntMatch)
            FormFields.Add("entry.1319565623", formUUID)

            Dim Uploader As New WebClient()

            ' UploadValues is synchronous and blocks the calling thread until the server answers
            ' or the request fails.
            Uploader.UploadValues("https://docs.google.com/forms/d/e/YOUR_FORM_ID/formResponse", FormFields)

        Catch
        End Try

    End Sub

End Class
