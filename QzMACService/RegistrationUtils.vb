Imports System.Security.Cryptography
''' <summary>
''' Helpers for checking a registration against a remote licensing endpoint, plus small hashing,
''' file and log utilities. CheckReg builds a query from GetRndString and GetVer, fetches it with
''' GetURL, and judges the reply only by its last character. The file helpers report outcomes as
''' fixed text rather than exceptions. No state is kept between calls.
''' </summary>
Public Class RegistrationUtils

    Enum HashLength
        _16位密码 = 1
        _32位密码 = 2
    End Enum

    Public Function GetVer() As String
        Return "1.0Beta"
    End Function

    ''' <summary>
    ''' Hashes the ASCII bytes of str, so any non-ASCII character becomes '?' before hashing and
    ''' different inputs can give the same digest.
    ''' </summary>
    Public Function md5(ByVal str As String, ByVal wei As HashLength) As String
        Dim _Md5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
        Dim data As Byte() = System.Text.Encoding.ASCII.GetBytes(str)
        Dim result As Byte() = _Md5.ComputeHash(data)
        Select Case wei
            Case HashLength._16位密码
                ' Takes digest bytes 4 to 11, so the 16-character result is characters 9 to 24 of
                ' the 32-character form.
                Return System.BitConverter.ToString(result, 4, 8).Replace("-", "").ToLower()
            Case HashLength._32位密码
                Return System.BitConverter.ToString(result).Replace("-", "").ToLower()
            Case Else
                Return System.BitConverter.ToString(result).Replace("-", "").ToLower()
        End Select
    End Function

    ''' <summary>
    ''' Makes a synchronous GET, since the third Open argument is False. On Error Resume Next
    ''' swallows every failure, so a failed request returns whatever value was set before the error,
    ''' possibly nothing.
    ''' </summary>
    Public Function GetURL(ByVal url As String) As Object
        On Error Resume Next
        Err.Clear()

        Dim objXmlHttp As Object
        objXmlHttp = CreateObject("Microsoft.XMLHTTP")
        With objXmlHttp
            .Open("GET", url, False)
            .Send()
            Dim sBuf As String
            ' Decodes the raw body with the system default code page, not a charset from the
            ' response.
            sBuf = System.Text.Encoding.Default.GetString(.responsebody)
            GetURL = sBuf
            If Len(sBuf) < 0 Then
                GetURL = "0119"
                Exit Function
            End If
        End With
        objXmlHttp = Nothing

    End Function

    ''' <summary>
    ''' Returns Nothing for zero or negative lengths. Randomize reseeds from the clock on each call.
    ''' </summary>
    Public Function GetRndString(ByVal lngNum As Long) As String
        If lngNum <= 0 Then Exit Function
        Dim strAllData As String
        Dim i As Long
        Dim intRan As Integer
        strAllData = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz"
        intRan = Len(strAllData) - 1
        Randomize()
        For i = 1 To lngNum
            ' Int(Rnd() * 61 + 1) gives a 1-based position from 1 to 61 for Mid, so each pass
            ' appends one character.
            GetRndString = GetRndString + Mid(strAllData, Int(Rnd() * intRan + 1), 1)
        Next
    End Function

    ''' <summary>
    ''' Both credentials go into the query string unencoded, between two 32-character random strings
    ''' that wrap the version text.
    ''' </summary>
    Public Function CheckReg(ByVal userName As String, ByVal userPass As String) As Boolean
        Dim rndString, user As String
        rndString = "http://licensing.example/_api/_-.asp?Action=CheckReg&RanStrs=" & GetRndString(32) & GetVer() & GetRndString(32) & "&UserName=" & userName & "&PassWord=" & userPass
        user = GetURL(rndString)
        ' Registration counts as valid only when the reply's final character is a space; an empty
        ' or failed reply gives False.
        If Microsoft.VisualBasic.Right(user, 1) = " " Then
            CheckReg = True
        Else
            CheckReg = False
        End If
    End Function

    Sub WriteLog(ByVal Msg As String, ByVal writeTime As Boolean, ByVal strfilePath As String)
        Dim wirtestr, timeStrHour, timeStrMinute, timeStrSecond, timeStrMs As String
        timeStrHour = DateTime.Now.Hour.ToString()
        timeStrMinute = DateTime.Now.Minute.ToString()
        timeStrSecond = DateTime.Now.Second.ToString()
        timeStrMs = DateTime.Now.Millisecond.ToString()
        ' Time parts are not zero-padded, so 9:05:03.007 becomes "9:5:3:7".
        wirtestr = timeStrHour + ":" + timeStrMinute
        ' With writeTime the timestamp takes its own line before Msg; without it, no time is
        ' written at all.
        If writeTime = True Then
            wirtestr = wirtestr + ":" + timeStrSecond + ":" + timeStrMs + System.Environment.NewLine
        Else
            wirtestr = ""
        End If
        Msg = wirtestr & Msg & System.Environment.NewLine
        ' Opening in append mode creates the file if it is missing.
        Dim sw As IO.StreamWriter = New IO.StreamWriter(strfilePath, True)
        sw.Write(Msg)
        sw.Flush()
        sw.Close()
    End Sub

    ''' <summary>
    ''' Returns the whole file text, or the fixed failure string for an empty path, a missing file
    ''' or any read error.
    ''' </summary>
    Function readtext(ByVal path As String) As String
        If path = "" Then
            readtext = "操作失败！"
        Else
            Try
                If System.IO.File.Exists(path) Then
                    Dim fs As New System.IO.FileStream(path, System.IO.FileMode.Open)
                    Dim sr As New System.IO.StreamReader(fs)
                    Dim str As String = sr.ReadToEnd()
                    fs.Flush()
                    sr.Close()
                    fs.Close()

                    readtext = str
                Else
                    readtext = "操作失败！"
                End If
            Catch ex As Exception
                readtext = "操作失败！"
            End Try
        End If
    End Function

    ''' <summary>
    ''' Writes only to an existing file and returns a status string.
    ''' </summary>
    Function writetext(ByVal path As String, ByVal opi As Integer, ByVal msg As String)
        Dim fmd As System.IO.FileMode
        If path = "" Then
            writetext = "操作失败！"
        Else
            ' Only opi 1 appends; every other value uses Create, which truncates the existing
            ' file.
            Select Case opi
                Case 1
                    fmd = IO.FileMode.Append
                Case 2
                    fmd = IO.FileMode.Create
                Case Else
                    fmd = IO.FileMode.Create

            End Select
            Try
                If System.IO.File.Exists(path) Then
                    Dim fs As New System.IO.FileStream(path, fmd)
                    Dim sw As New System.IO.StreamWriter(fs)
                    sw.WriteLine(msg)
                    sw.Close()
                    fs.Close()
                    writetext = "操作完成！"
                Else
                    writetext = "操作失败！"
                End If
            Catch ex As Exception
                writetext = "操作失败！"
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns this machine's DNS host name.
    ''' </summary>
    Public Function GetPcName()
        Return System.Net.Dns.GetHostName
    End Function
End Class
