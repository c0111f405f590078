Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO
Imports System.Net
Imports System.Text
Imports ConnectPlusRestore
Imports Setup.Common
Imports Setup.ApplicationExceptionNew
Imports log4net
Imports System.Reflection
Imports log4net.Config
Imports Ionic.Zip

Module ModLicense
    Private log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)
    ''' <summary>
    ''' Shared document that getXMLValue searches; it has to hold loaded XML before any lookup.
    ''' </summary>
    Public cmn_xd As New XmlDocument
    Public nodlst As XmlNodeList
    ''' <summary>
    ''' Set by WebRequest_overrided from the first response line containing Header, and sent back as
    ''' key_id by doPOSTtoCRM, so each CRM post carries the value from the latest response that had
    ''' one.
    ''' </summary>
    Public PosttoCRMHeaderValue As Integer
    ''' <summary>
    ''' Adds to each character code the code of a character from the uppercased key at position (i
    ''' Mod keyLength) + 1, so the first character uses the key's second letter and the key wraps
    ''' around. Because strpwd is ByRef, an empty argument is replaced by the default key and
    ''' uppercased in the caller's variable too.
    ''' </summary>
    Public Function fnencrypt(ByRef strtext As String, Optional ByRef strpwd As String = "")
        '    ' Description: encrypts the text using passwd .
        '    ' input parameter: sttext - Text to be encrypted
        '    '                  strpwd - password to be used for encryption
        '    ' Returns: Encrypted text
        '    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim i As Short, j As Short
        Dim strbuff As String
        If Len(strpwd) = 0 Then
            strpwd = "quarovan"
        End If
        strpwd = UCase(strpwd)
        If Len(strpwd) Then
            For i = 1 To Len(strtext)
                j = Asc(Mid(strtext, i, 1))
                j = j + Asc(Mid(strpwd, (i Mod Len(strpwd) + 1), 1))
                ' And 255 keeps each code in one byte by wrapping: 200 + 70 = 270 becomes 14. For
                ' empty text the loop never runs and Nothing is returned.
                strbuff = strbuff & Chr(j And 255)
            Next i
        Else
            strbuff = strtext
        End If
        Return strbuff
    End Function

    ''' <summary>
    ''' Reverses fnencrypt by subtracting the same key characters at the same positions. The key is
    ''' ByVal with the default built in, so an explicitly empty key takes the Else branch and
    ''' returns the text unchanged.
    ''' </summary>
    Public Function fndecript(ByVal strtext As String, Optional ByVal strpwd As String = "quarovan")
        '    ''++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '    ' Description: Decrypts the text using passwd
        '    ' input Parameters : strtext - Text to be decrypted
        '    '                    strpwd - Password to be used for decryption
        '    ' Returns  : Decrypted text
        '    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim j As Integer, i As Integer
        Dim strbuff As String = ""
        strpwd = UCase(strpwd)
        If Len(strpwd) Then
            For i = 1 To Len(strtext)
                j = Asc(Mid(strtext, i, 1))
                j = j - Asc(Mid(strpwd, (i Mod Len(strpwd) + 1), 1))
                ' And 255 turns a negative difference back into the byte range, undoing the wrap
                ' from fnencrypt: 14 - 70 = -56 gives 200.
                strbuff = strbuff & ChrW(j And 255)
            Next i
        Else
            strbuff = strtext
        End If
        Return strbuff
    End Function

    ''' <summary>
    ''' Returns the inner text of the first element anywhere in cmn_xd with this tag, or an empty
    ''' string when there is none; the result is an untyped Object.
    ''' </summary>
    Public Function getXMLValue(ByVal nodeName As String)
        Dim nodeList As XmlNodeList = cmn_xd.GetElementsByTagName(nodeName)
        Dim retvalue

        Try
            If nodeList.Count <> 0 Then
                retvalue = nodeList(0).InnerText.ToString

            Else
                retvalue = ""
            End If
        Catch ex As Exception
            ' Type E makes WriteSetupLog end the process, so control does not come back here after
            ' logging.
            WriteSetupLog("E", ex.Message, "ModLicense", "getXMLValue")
        Finally
            nodeList = Nothing
        End Try

        Return retvalue
    End Function
    ''' <summary>
    ''' Sends one request and loops only to retry after a WebException the user agrees to retry;
    ''' every other outcome returns or ends the process. Passing sender doPOSTtoCRM suppresses the
    ''' retry dialog, so error reporting never stops on a prompt.
    ''' </summary>
    Public Function WebRequest_overrided(ByVal URL As String, ByVal method As String, ByVal POSTdata As String, Optional ByVal sender As String = "") As String
        Dim responseData As String = ""
        Dim hwrequest As HttpWebRequest
        Dim hwresponse As HttpWebResponse


        Dim encoding As New ASCIIEncoding 'Use UTF8Encoding for XML requests
        Dim postByteArray() As Byte

        Try
            While True
                Try
                    hwrequest = CType(WebRequest.Create(URL), HttpWebRequest)
                    hwrequest.Accept = "*/*"
                    hwrequest.AllowAutoRedirect = True
                    hwrequest.UserAgent = "http_requester/0.1"
                    hwrequest.Timeout = 10000
                    hwrequest.Method = method
                    hwrequest.ServicePoint.Expect100Continue = False
                    If hwrequest.Method = "POST" Then
                        hwrequest.ContentType = "application/xml"

                        postByteArray = encoding.GetBytes(POSTdata)
                        ' ContentLength has to match the encoded byte count and be set before the
                        ' request stream is opened.
                        hwrequest.ContentLength = postByteArray.Length
                        Dim postStream As Stream = hwrequest.GetRequestStream()
                        postStream.Write(postByteArray, 0, postByteArray.Length)
                        postStream.Close()
                    End If
                    hwresponse = CType(hwrequest.GetResponse(), HttpWebResponse)
                    ' Only a 200 status reads the body; any other status that does not throw
                    ' returns the empty responseData.
                    If hwresponse.StatusCode = HttpStatusCode.OK Then
                        Dim responseStream As StreamReader = New StreamReader(hwresponse.GetResponseStream())
                        responseData = responseStream.ReadToEnd()
                        Dim strReadStr As String
                        Dim strstringreader As New StringReader(responseData)
                        strReadStr = strstringreader.ReadLine
                        Do Until strReadStr Is Nothing
                            If strReadStr.Contains("Header") Then
                                ' Strips the text Header = and lets Val read the leading number:
                                ' Header = 42 gives 42, and a line without a leading number gives
                                ' 0.
                                PosttoCRMHeaderValue = Val(Replace(strReadStr, "Header = ", "").ToString)
                                Exit Do
                            End If
                            strReadStr = strstringreader.ReadLine
                        Loop
                    End If

                    hwresponse.Close()
                    Return responseData
                Catch wex As WebException

                    WriteSetupLog("I", wex.Message, "FileDownloader", "downloadFile")
                    Dim retry As DialogResult
                    If sender <> "doPOSTtoCRM" Then
                        Using msg As New CustomMsgBox
                            msg.Message.Text = wex.Message & vbCrLf & "Please check your internet connection and then retry."
                            retry = msg.ShowDialog
                            If retry = DialogResult.OK Then
                                ' Retrying rebuilds the request from scratch, since a sent
                                ' HttpWebRequest cannot be sent again.
                                Continue While
                            Else
                                WriteSetupLog("I", "User chose to exit", "FileDownloader", "WebRequest")
                                End
                            End If
                        End Using
                    End If
                    ' Reached when the caller is doPOSTtoCRM: the failure is only logged and an
                    ' empty string is returned.
                    Return ""
                Catch ex As Exception
                    WriteSetupLog("E", ex.Message, "ModLicense", "WebRequest")
                    responseData = "error occurred: " & ex.Message
                    Return responseData
                End Try
            End While
        Finally
            hwrequest = Nothing
            hwresponse = Nothing
            responseData = Nothing
            encoding = Nothing
        End Try


    End Function
    ''' <summary>
    ''' Type E is fatal: the message is logged with form and procedure names, reported to the CRM as
    ''' state 10, optionally posted as an issue, shown, captured in a screenshot and passed to
    ''' callNewleadInterative, then End stops the program. Any other type writes only Msg at Info
    ''' level.
    ''' </summary>
    Public Sub WriteSetupLog(type As String, Msg As String, Optional FormName As String = "", Optional ProcedureName As String = "", Optional dontposttosam As Boolean = True)

        Dim strMsg As String = ""

        strMsg = "Form \ Class Name :" & FormName & vbCrLf & "Procedure Name :" & ProcedureName & vbCrLf & "Error message  :" & Msg
        If type = "E" Then
            log.Error(strMsg)
            doPOSTtoCRM(10, strMsg)
            ' dontposttosam defaults to True, so the issue post happens only when a caller passes
            ' False and postErrorinitialized is set.
            If postErrorinitialized And Not dontposttosam Then
                postToCRM.postError("Restore Exception, Customer Id " & custId & " , " & Msg, Global.PostToCRM.PostIssuesToSAM.severity.medium, Global.PostToCRM.PostIssuesToSAM.priority.medium, "PENDING DEVELOPER")
            End If
            MsgBox(Msg, MsgBoxStyle.Information + MsgBoxStyle.OkCancel)
            Dim ScreenshotPath As String = takeScreenShot()
            System.IO.File.Exists(ScreenshotPath)
            callNewleadInterative("exception", ScreenshotPath)
            End
        Else
            log.Info(Msg)
        End If
    End Sub

    Private Function GetScreenImage() As Bitmap
        ' A 24-bit bitmap the size of the primary screen, filled from its top-left corner.
        Dim screenImage As Bitmap = New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Using g As Graphics = Graphics.FromImage(screenImage)
            g.CopyFromScreen(Screen.PrimaryScreen.Bounds.X, Screen.PrimaryScreen.Bounds.Y, 0, 0, Screen.PrimaryScreen.Bounds.Size, CopyPixelOperation.SourceCopy)
        End Using
        Return screenImage
    End Function

    Public Function takeScreenShot() As String
        Using screenImage As Bitmap = GetScreenImage()
            Using g As Graphics = Graphics.FromImage(screenImage)
                g.CopyFromScreen(Screen.PrimaryScreen.Bounds.X, Screen.PrimaryScreen.Bounds.Left, 0, 0, Screen.PrimaryScreen.Bounds.Size, CopyPixelOperation.SourceCopy)
            End Using
            ' The name is day_month plus 12-hour time, in the current directory: 5 March at
            ' 14:07:09 gives 05_03_020709.jpeg.
            Dim localfilename As String = System.Environment.CurrentDirectory & "\" & Format(Now, "dd_MM_hhmmss") & ".jpeg"
            Dim fi As IO.FileInfo = New IO.FileInfo(localfilename)
            ' The extension fixed above selects the JPEG encoder; the bitmap is disposed once the
            ' path is returned.
            Select Case fi.Extension.ToLower
                Case ".bmp"
                    screenImage.Save(localfilename, System.Drawing.Imaging.ImageFormat.Bmp)
                Case ".gif"
                    screenImage.Save(localfilename, System.Drawing.Imaging.ImageFormat.Gif)
                Case ".jpeg"
                    screenImage.Save(localfilename, System.Drawing.Imaging.ImageFormat.Jpeg)
                Case ".png"
                    screenImage.Save(localfilename, System.Drawing.Imaging.ImageFormat.Png)
                Case Else
                    Dim msg As String = "Unknown file type " & fi.Extension
                    MessageBox.Show(msg, "Unknown Extension", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
            Return localfilename
        End Using
    End Function

    Public Function doPOSTtoCRM(state As Integer, Optional remarks As String = "") As String
        ' Static keeps time1 across calls and starts it at the first call, so time_taken is 0 then
        ' and afterwards the seconds since the previous post: posts at 10:00:00 and 10:01:30 send
        ' 90.
        Static time1 As DateTime = Now
        ' remarks is placed between single quotes, and key_id carries the header value saved from
        ' the latest response.
        Dim url As String = serverPath & "/post_to_crm.php?type=doinstall&cust_id=" & _
                                        custId & "&sm_state=" & state & "&sm_remarks='" & remarks & _
                            "'&ins_type=" & LicTypeFLG & "&sm_prod_name=" & version & "&key_id=" & PosttoCRMHeaderValue & _
                            "&time_taken=" & DateDiff(DateInterval.Second, time1, Now)
        time1 = Now
        ' Uses GET with sender doPOSTtoCRM, so a network failure returns an empty string instead
        ' of prompting.
        Return WebRequest_overrided(url, "GET", "", "doPOSTtoCRM")
    End Function

End Module
