Module WebModule

    Public MFTP_HostName_Docs As String = ""
    Public MFTP_UserName_Docs As String = ""
    Public MFTP_Password_Docs As String = ""
    Public MWeb_URL_Docs As String = ""

    Public MFTP_HostName_items As String = ""
    Public MFTP_UserName_items As String = ""
    Public MFTP_Password_items As String = ""
    Public MWeb_URL_Items As String = ""
    Public MSystem_FTP_HostName As String = "ftp://ftp.vendor.example"
    Public MSystem_FTP_UserName As String = "ftpuser@vendor.example"
    Public MSystem_FTP_Password As String = "YOUR_FTP_PASSWORD"

    ''' <summary>
    ''' Returns an empty string on success or the exception message if writing the local file fails.
    ''' A failed download throws to the caller instead of returning text.
    ''' </summary>
    Public Function DownloadFile(ByVal downloadpath As String, ByVal ftpuri As String, ByVal ftpusername As String, ByVal ftppassword As String) As String
        Dim WebClient As New System.Net.WebClient
        WebClient.Credentials = New System.Net.NetworkCredential(ftpusername, ftppassword)

        ' The whole remote file is held in memory before anything is written to disk.
        Dim fileData As Byte() = WebClient.DownloadData(ftpuri)

        Try
            ' File.Create replaces any existing file at downloadpath.
            Using file As System.IO.FileStream = System.IO.File.Create(downloadpath)
                file.Write(fileData, 0, fileData.Length)
            End Using
        Catch ex As System.Exception
            Return ex.Message
        End Try

        Return ""
    End Function
    ''' <summary>
    ''' Returns an empty string on success, otherwise the exception message. A missing local file or
    ''' a malformed URI throws before the Try block, so those errors reach the caller.
    ''' </summary>
    Public Function UploadFile(ByVal _FileName As String,
                               ByVal _UploadPath As String,
                               ByVal _FTPUser As String, _
                               ByVal _FTPPass As String) As String
        ' create a new FileInfo object using the file path provided
        Dim _FileInfo As New System.IO.FileInfo(_FileName)
        Dim _FtpWebRequest As System.Net.FtpWebRequest

        ' create the ftp request object using the upload path provided
        _FtpWebRequest = DirectCast(System.Net.FtpWebRequest.Create(New Uri(_UploadPath)), System.Net.FtpWebRequest)

        ' define credentials for the upload
        _FtpWebRequest.Credentials = New System.Net.NetworkCredential(_FTPUser, _FTPPass)

        ' Closes the control connection after this single transfer instead of leaving it open for
        ' reuse.
        _FtpWebRequest.KeepAlive = False
        ' In milliseconds: 20000 = 20 seconds.
        _FtpWebRequest.Timeout = 20000
        ' specify the STOR operation
        _FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile
        ' user ftp to send the file being uploaded
        _FtpWebRequest.UseBinary = True
        ' inform the server of the length of the file
        _FtpWebRequest.ContentLength = _FileInfo.Length


        ' the size of the chunk the file is uploaded in (here: 2 kb)
        Dim clen As Integer = 2048
        ' create the buffer
        Dim buff((clen) - 1) As Byte
        ' create the file stream to upload from
        Dim fs As System.IO.FileStream = _FileInfo.OpenRead
        Dim ReturnText As String = ""
        Try
            ' get the request stream from the ftp web request (to write into)
            Dim strm As System.IO.Stream = _FtpWebRequest.GetRequestStream

            ' read the first chunk from the file
            Dim contentLen As Integer = fs.Read(buff, 0, clen)
            ' loop until we finished reading the file
            Do While contentLen <> 0
                ' write the contents of the the buffer to the stream
                strm.Write(buff, 0, contentLen)
                ' read the next chunk from the file
                contentLen = fs.Read(buff, 0, clen)
            Loop

            ' close both streams
            strm.Close()
            strm.Dispose()
            fs.Close()
            fs.Dispose()
        Catch ex As Exception
            ReturnText = ex.Message
            fs.Close()
        End Try

        Return ReturnText
    End Function

    ''' <summary>
    ''' True only when a full HTTP response arrives from the fixed URL. Any exception gives False,
    ''' and the call blocks until it answers or times out.
    ''' </summary>
    Function IsConnectionAvailable() As Boolean
        Dim objUrl As New System.Uri("http://www.google.com/")
        ' Setup WebRequest
        Dim objWebReq As System.Net.WebRequest
        objWebReq = System.Net.WebRequest.Create(objUrl)
        ' Bypasses the system proxy, so a network that allows outbound traffic only through a
        ' proxy reports False.
        objWebReq.Proxy = Nothing
        Dim objResp As System.Net.WebResponse
        Try
            ' Attempt to get response and return True
            objResp = objWebReq.GetResponse
            objResp.Close()
            objWebReq = Nothing
            Return True
        Catch ex As Exception
            ' Error, exit and return False
            objWebReq = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Property names keep the exact lowercase key names of the token request, so renaming one
    ''' changes the key a serializer writes.
    ''' </summary>
    Public Class JSON_Post
        Public Property username As String
        Public Property password As String
        Public Property client_id As String
        Public Property client_secret As String
        Public Property grant_type As String

    End Class

    Public Class Invoice
        Public Property InvoiceNumber() As String
        Public Property POSID() As String
        Public Property USIN() As String
        Public Property DateTime() As String
        Public Property BuyerPNTN() As String
        Public Property BuyerCNIC() As String
        Public Property BuyerName() As String
        Public Property BuyerPhoneNumber() As String
        Public Property PaymentMode() As String
        Public Property TotalSaleValue() As String
        Public Property TotalQuantity() As String
        Public Property TotalBillAmount() As String
        Public Property TotalTaxCharged() As String
        Public Property Discount() As String
        Public Property FurtherTax() As String
        Public Property InvoiceType() As String
        Public Property RefUSIN() As String
        ''' <summary>
        ''' Starts as an empty list, so a new Invoice never has Nothing here unless it is
        ''' reassigned.
        ''' </summary>
        Public Items As List(Of InvoiceItems) = New List(Of InvoiceItems)
    End Class

    Public Class InvoiceItems
        Public Property ItemCode() As String
        Public Property ItemName() As String
        Public Property Quantity() As String
        ''' <summary>
        ''' Amounts on items are Double, while invoice totals are String and must be formatted by
        ''' the caller.
        ''' </summary>
        Public Property TotalAmount() As Double
        Public Property SaleValue() As Double
        Public Property TaxCharged() As Double
        Public Property TaxRate() As Double
        Public Property PCTCode() As String
        Public Property Discount() As Double
        Public Property FurtherTax() As Double
        Public Property InvoiceType() As Integer
        Public Property RefUSIN() As String
    End Class

End Module
