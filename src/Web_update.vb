Imports System.Net.WebRequest
Imports System.Net
Imports System.Net.HttpWebRequest
Imports System.Net.HttpWebResponse
Imports System.Windows.Forms
Imports System.IO

Class Web_update

    Dim version As String
    Public Shared Downuri As String



    '########################
    ' Main Functions
    '#########################

    'checks the web for a newer version of the system

    Public Shared Sub NewVersion()

        Dim uri As String =
        "http://www.updates.example/OrgAnaLiteVersion.html"
        Downuri = "http://www.updates.example/"

        Dim receivedNewVersion As Integer

        ' The buffer holds 100001 bytes, and reading stops when it is full or the stream ends, so
        ' any longer page is cut off at that size.
        Dim data(100000) As Byte
        Dim bytesToRead As Integer = data.Length
        Dim offset As Integer = 0

        Dim count As Integer

        Dim Msg As System.String = ""
        Dim boxstyle As MsgBoxStyle = MsgBoxStyle.OkOnly
        Dim MsgTitle As String = "ORGANON ANALYSIS Lite"

        ' Constructs the HTTP request for the specified
        ' Internet resource.
        Dim req As System.Net.HttpWebRequest
        Try
            req = System.Net.WebRequest.Create(uri)
        Catch e As System.Exception
            ' On failure the message is shown and the check ends without writing version.txt.
            MsgBox(e.Message, boxstyle, MsgTitle)
            Exit Sub
        End Try

        ' Send the HTTP request to the server and return
        ' the HTTP response to a new instance of 
        ' System.Net.HttpWebResponse.
        Dim resp As System.Net.HttpWebResponse
        Try
            resp = req.GetResponse
        Catch e As System.Exception
            MsgBox(e.Message, boxstyle, MsgTitle)
            Exit Sub
        End Try

        ' Gets the response's stream.
        Dim responseStream As System.IO.Stream = resp.GetResponseStream()

        ' While there are bytes left to read.
        Do While bytesToRead > 0

            ' Reads a block of bytes into the buffer.
            count = responseStream.Read(data, offset, bytesToRead)
            ' Read returns 0 only at the end of the stream.
            If count = 0 Then
                Exit Do
            End If

            offset += count
            bytesToRead -= count

        Loop

        ' Create the file.
        Dim ive As New FileStream("version.txt", FileMode.OpenOrCreate, FileAccess.Write)

        ' Only the offset bytes actually received are written. OpenOrCreate does not shorten an
        ' existing file.
        ive.Write(data, 0, offset)

        ' Close the stream object.
        responseStream.Close()

        ive.Close()


        Dim streamReader As New StreamReader("version.txt")

        Try
            receivedNewVersion = streamReader.ReadToEnd().Replace(".", "").Substring(0, 4)
        Catch e As System.Exception
            ' A reply shorter than four digits, or not a number, ends the check with its message.
            streamReader.Close()
            MsgBox(e.Message, boxstyle, MsgTitle)
            Exit Sub
        End Try

        streamReader.Close()


        If (receivedNewVersion > CInt(Application.ProductVersion.Replace(".", ""))) Then
            Msg = "Η έκδοση που λειτουργεί είναι -> version:" + CInt(Application.ProductVersion.Replace(".", "")).ToString + Environment.NewLine + "Η νέα έκδοση  είναι -> version:" + (receivedNewVersion).ToString
            MsgBox(Msg, boxstyle, MsgTitle)
            Dialog_Info1.ShowDialog()
        Else
            Msg = "Δεν υπάρχουν ενημερώσεις" + Environment.NewLine + "Η έκδοση που λειτουργεί είναι -> version:" + CInt(Application.ProductVersion.Replace(".", "")).ToString + Environment.NewLine
            MsgBox(Msg, boxstyle, MsgTitle)
        End If
        'remove it 
        Dim VersionFile As String = System.Windows.Forms.Application.StartupPath() & "\version.txt"
        If IO.File.Exists(VersionFile) Then
            IO.File.Delete(VersionFile)
        End If


    End Sub

End Class
