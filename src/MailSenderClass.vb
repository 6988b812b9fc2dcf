Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices


Public Class MailSenderClass

	Dim WithEvents TCPtimeouttimer As System.Timers.Timer
	Dim strResponse As StringBuilder
	Dim oConnection As TcpClient 'module level declare

	Private Declare Unicode Function DnsQuery Lib "dnsapi" Alias "DnsQuery_W" (ByVal pszName As String, ByVal wType As QueryTypes, ByVal options As QueryOptions, ByVal aipServers As Integer, ByRef ppQueryResults As IntPtr, ByVal pReserved As Integer) As Integer
	Private Declare Auto Sub DnsRecordListFree Lib "dnsapi" (ByVal pRecordList As IntPtr, ByVal FreeType As Integer)

	''' <summary>
	''' strResponse is Nothing until SendMail has run once, so reading this earlier throws.
	''' </summary>
	Public ReadOnly Property MResponse()
		Get
			Return strResponse.ToString
		End Get
	End Property

	' This function removes the last character from the string.
	Public Function TrimText1(ByVal strT As String)
		' Appending "" turns Nothing into "", so Nothing input returns "".
		Dim strTmp As String = strT & ""
		Dim iLen As Integer = strTmp.Length
		If iLen > 0 Then
			strTmp = strTmp.Substring(0, iLen - 1)
		End If
		Return strTmp
	End Function

	Public Function TrimText(ByVal fname As String) As String
		Dim s As New StringBuilder()
		' Any other character is dropped, so "250 OK: queued #1" is kept as "250 OK queued 1".
		Dim pattern As String = "[a-zA-Z0-9_\.\s<>()]"
		Dim r As New Regex(pattern, RegexOptions.IgnoreCase)
		Dim m As Match, str As String

		For Each m In r.Matches(fname & "")
			str = m.ToString()
			s.Append(str)
		Next
		str = s.ToString() & ""
		' Replace is a single pass, so four spaces shrink to two, not one; the CRLF added here
		' comes after any line break that \s already kept.
		Return str.Replace("  ", " ") + vbCrLf
	End Function

	'
	'Purpose: Sends a E-mail directly to the client's SMTP server
	'         based on the MX records of the provided e-mail address.
	'         Example: If you send a mail to someone@domain.com,
	'         this code will collect the MX records in order of preference
	'         and connect directly to them.
	'Inputs: strToEmail     -Required: Where are you sending to? (RFC822 email
	'                                  address, such as someone@domain.ext)
	'        strToName      -Optional (where it determines where your message
	'                                  came from, "John Doe" in the following:
	'                                  From: "John Doe" <johndoe@domain.ext>
	'        strFromEmail   -Required: Where the message appears to originate? (RFC822
	'                                  email address, such as someone@domain.ext)
	'        strFromName    -Optional (where it determines where your message
	'                                  came from, "John Doe" in the following:
	'                                  From: "John Doe" <johndoe@domain.ext>
	'        strSubject     -Optional (actually, this is required but could
	'                                  be set to nothing)
	'        mailbody       -Required (plain text message)
	'
	'Outputs:
	'        -- RetVal for success is the string "ok"
	'        -- Success: Sends mail to intended recipient
	'        -- Failure: Returns an error description
	'
	Public Function SendMail(ByVal strToEmail As String, ByVal strToName As String, ByVal strFromEmail As String, ByVal strFromName As String, ByVal strSubject As String, ByVal MailBody As String, ByVal strSendDomain As String, Optional ByVal SendTimeOut As Integer = 6000, Optional ByVal ReceiveTimeOut As Integer = 6000) As String
		' Reset on each call, so MResponse holds only the replies from the latest send.
		strResponse = New StringBuilder
		Dim drv As DataView
		Dim i As Integer, MXcount As Integer
		Dim mxHost As String
		Dim oStream As Net.Sockets.NetworkStream
		Dim sTemp As String 'Temporary variable that holds the most recent response
		Dim strTo() As String 'temp holder of email address of type string
		Dim strLookUpError As String
		Dim RetVal As String = "ok"

		Try
			' A CR or LF in these values would end the SMTP command line early and let the
			' rest be read as a separate command.
			If HasLineBreak(strToEmail) OrElse HasLineBreak(strFromEmail) OrElse HasLineBreak(strSendDomain) Then
				Return "Error: line break in address or domain"
			End If

			' An address without "@" makes strTo(1) throw, which lands in the Catch; with more
			' than one "@" only the text between the first two is used as the domain.
			strTo = strToEmail.Split(CChar("@"))
			drv = MXLookUp(strTo(1).ToUpper.Trim, strLookUpError)
			If drv Is Nothing Then
				RetVal = "No MX record found"
			Else
				MXcount = drv.Count
				If MXcount < 1 Then
					RetVal = "No MX record found"
				Else
					'Increases the odds that your message will be delivered to the recipient
					strToEmail = "<" & strToEmail & ">"
					strFromEmail = "<" & strFromEmail & ">"

					' Hosts are tried in ascending preference; a rejected MAIL FROM or RCPT TO
					' sends QUIT and moves on to the next host.
					For i = 0 To MXcount - 1
						mxHost = drv.Item(i)(1).ToString
						oConnection = New TcpClient()

						oConnection.SendTimeout = SendTimeOut
						oConnection.ReceiveTimeout = ReceiveTimeOut

						' If Connect blocks for 3000 ms, the Elapsed handler closes
						' oConnection, which makes Connect throw.
						TCPtimeouttimer = New System.Timers.Timer(3000)
						TCPtimeouttimer.Start()
						' A failed or timed-out connect moves on to the next host in the list.
						Try
							oConnection.Connect(mxHost, 25) 'SMTP port is 25
						Catch Ex As Exception
							oConnection.Close()
							RetVal = "Error: Remote sever not found:" & mxHost
							Continue For
						Finally
							TCPtimeouttimer.Stop()
							TCPtimeouttimer.Close()
						End Try


						oStream = oConnection.GetStream() 'Gets the stream class for reading
						sTemp = GetData(oStream) 'Bring the server's response back - first thing we should see is a response back from the server

						strResponse.Append(TrimText(sTemp))

						sTemp = TalkToServer(oStream, "HELO " & strSendDomain & vbCrLf)
						strResponse.Append(TrimText(sTemp))

						sTemp = TalkToServer(oStream, "MAIL FROM: " & strFromEmail & vbCrLf)
						strResponse.Append(TrimText(sTemp))

						If ValidResponse(sTemp) Then
							sTemp = TalkToServer(oStream, "RCPT TO: " & strToEmail & vbCrLf)
							strResponse.Append(TrimText(sTemp))
							If ValidResponse(sTemp) Then
								sTemp = TalkToServer(oStream, "DATA" & vbCrLf)
								strResponse.Append(TrimText(sTemp))
								' The body goes only after a 3xx ("354") reply to DATA. The lone
								' "." line ends the DATA section, which is why the body goes
								' through DotStuff first.
								If (sTemp & "").StartsWith("3") Then
									sTemp = TalkToServer(oStream, DotStuff(MailBody) & vbCrLf & "." & vbCrLf)
									strResponse.Append(TrimText(sTemp))
								End If
								' The reply to the message (or to a rejected DATA) decides the
								' result, whatever earlier hosts answered.
								If ValidResponse(sTemp) Then
									RetVal = "ok"
								Else
									RetVal = "Remote sever returnd error:" & sTemp
								End If
								sTemp = TalkToServer(oStream, "QUIT" & vbCrLf)
								strResponse.Append(TrimText(sTemp))
								oConnection.Close() 'Close the TCP connection
								oStream = Nothing 'Release the stream object
								Exit For 'leave loop
							Else
								RetVal = "Remote sever returnd error:" & sTemp
								sTemp = TalkToServer(oStream, "QUIT" & vbCrLf) 'Tell them BYE!
								strResponse.Append(TrimText(sTemp))
								oConnection.Close() 'Close the TCP connection
								oStream = Nothing 'Release the stream object
							End If

						Else
							RetVal = "Remote sever returnd error:" & sTemp
							sTemp = TalkToServer(oStream, "QUIT" & vbCrLf) 'Tell them BYE!
							strResponse.Append(TrimText(sTemp))
							oConnection.Close() 'Close the TCP connection
							oStream = Nothing 'Release the stream object
						End If

					Next
				End If
			End If
			Return RetVal
		Catch Ex As Exception
			If oConnection IsNot Nothing Then oConnection.Close()
			oConnection = Nothing 'Release the TCP connection object
			oStream = Nothing 'Release the stream object
			If TCPtimeouttimer IsNot Nothing Then
				TCPtimeouttimer.Stop()
				TCPtimeouttimer.Close()
			End If
			' The text ends with the last reply received before the exception, or with nothing
			' if none arrived.
			Return "Error: Remote sever not found:" & sTemp
		End Try
	End Function
	Private Function HasLineBreak(ByVal value As String) As Boolean
		Return value IsNot Nothing AndAlso value.IndexOfAny(New Char() {ControlChars.Cr, ControlChars.Lf}) >= 0
	End Function

	' Doubles a leading dot on every line of the body so that no line ends the DATA section early.
	Private Function DotStuff(ByVal body As String) As String
		Dim text As String = body & ""
		' Replace below only sees dots that follow a line feed, so a dot at the very start
		' needs its own check; ".a" & vbLf & ".b" becomes "..a" & vbLf & "..b".
		If text.StartsWith(".", StringComparison.Ordinal) Then
			text = "." & text
		End If
		Return text.Replace(vbLf & ".", vbLf & "..")
	End Function
       ''' <summary>
       ''' Runs on a thread-pool thread, since the timer has no SynchronizingObject; the Catch
       ''' still stops the timer if closing oConnection throws.
       ''' </summary>
       Private Sub TCPtimeouthandler(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles TCPtimeouttimer.Elapsed
           Try
               oConnection.Close()
               TCPtimeouttimer.Stop()
               TCPtimeouttimer.Close()
           Catch ex As Exception
               TCPtimeouttimer.Stop()
               TCPtimeouttimer.Close()
           End Try
       End Sub
       Private Function GetData(ByRef oStream As NetworkStream) As String
           Try
               Dim ByteData(1024) As Byte 'Byte array with 1025 elements
               Dim NumBytes As Integer, Result As String
               ' Reads until the reply's last line ("250 OK", not a "250-" continuation) has
               ' arrived whole; when the server closes the stream first, Read returns 0 and the
               ' function returns what came, or Nothing.
               Do
                   NumBytes = oStream.Read(ByteData, 0, 1024) 'Read a response from the server
                   If NumBytes > 0 Then
                       Result &= Encoding.ASCII.GetString(ByteData, 0, NumBytes)
                   End If
               Loop While NumBytes > 0 AndAlso Not Regex.IsMatch(Result, "(^|\n)\d\d\d( [^\n]*)?\r\n\z")
               Return Result 'Returns the Result as a string to the calling routine
           Catch Ex As Exception
               Return "" 'Returns an empty string to the calling routine
           End Try
       End Function
       Private Function SendData(ByRef oStream As NetworkStream, ByVal sToSend As String) As String
           Try
               Dim ByteWrite As Byte() = System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(sToSend.ToCharArray)
               'Convert to the iso-8859-1 bytes that the message headers declare, to be sent through the TCP socket
               oStream.Write(ByteWrite, 0, ByteWrite.Length)
               'Write to the stream
               Return GetData(oStream)
               'Return a response from the server from the GetData procedure
           Catch Ex As Exception
               Return ""
               'Return an empty string in the event we get an error
           End Try
       End Function
       ''' <summary>
       ''' Accepts 1xx and 2xx replies: "250 OK" passes, "550 rejected" fails, and a reply whose
       ''' first character is not a digit throws in CInt and counts as invalid.
       ''' </summary>
       Private Function ValidResponse(ByVal sResult As String) As Boolean
           Try
               Dim bResult As Boolean
               ' A Nothing reply throws on Length and also returns False through the Catch.
               If (sResult.Length > 1) Then
                   'Simply check to see if the response begins with a value less than
                   'three, because the SMTP server returns a three digit value
                   Dim iCodeValue As Integer
                   iCodeValue = CInt(sResult.Substring(0, 1))
                   If iCodeValue < 3 Then bResult = True
               End If
               Return bResult
           Catch
               Return False
           End Try
       End Function
       Private Function TalkToServer(ByVal oStream As NetworkStream, ByVal sToSend As String) As String
           Try
               'Sends to the SMTP server and returns the response
               Return SendData(oStream, sToSend)
           Catch
               Return ""
           End Try
       End Function

	Private Function MXLookUp(ByVal domain As String, ByRef strError As String) As DataView
		Dim orderID As Integer
		Dim mxHost As String
		Dim tot As Integer
		Dim ptr As IntPtr = IntPtr.Zero
		Dim ptrMem As IntPtr = IntPtr.Zero
		Dim ds As DataSet = New DataSet
		Dim drv1 As DataView = New DataView
           Dim row As DataRow
           Dim strErrorMessage As String = ""

           Dim dt As DataTable = New DataTable("MXRecords")
		With dt
			.Columns.Add("Order", GetType(System.Int32))
			.Columns.Add("MXRecord", GetType(System.String))
		End With

           Dim dnsRecord As MXRecord
           Dim QueryResultCode As Integer
		Try
			QueryResultCode = DnsQuery(domain, QueryTypes.DNS_TYPE_MX, QueryOptions.DNS_QUERY_STANDARD, 0, ptr, 0)

			' Any nonzero status is treated as failure, and the record list in ptr is then not
			' read.
			If QueryResultCode Then
				' The Query returned an error
				If QueryResultCode = 9003 Then
					strErrorMessage = QueryResultCode.ToString
				Else
					strErrorMessage = QueryResultCode.ToString
				End If
			Else
				ptrMem = ptr
				' Interate through the results until no more NextRecord pointers are returned
				While Not (ptrMem.Equals(IntPtr.Zero))
					' It is important to realize that the ".Net MX_RECORD" structure isn't the exact same as the Unmanaged code
					' located in WINDNS.H  The Unmanaged structure contains a union in the RDATA structure at the end.  We create
					' our own structure below. If you receive System ExecutionEngine exceptions, then your structure
					' marshaling is not correct.
					dnsRecord = Marshal.PtrToStructure(ptrMem, GetType(MXRecord))
					' Other record types in the list are skipped, but the chain is still
					' followed through pNext.
					If dnsRecord.wType <> QueryTypes.DNS_TYPE_MX Then
						'don't record any record that is not MX.. should never happen
					Else
						orderID = dnsRecord.wPreference
						' DnsQuery_W returns wide strings, which PtrToStringAuto reads as
						' Unicode on Windows; & "" turns a Nothing result into "".
						mxHost = Marshal.PtrToStringAuto(dnsRecord.pNameExchange) & ""
						row = dt.NewRow()
						row.Item("Order") = orderID
						row.Item("MXRecord") = mxHost
						dt.Rows.Add(row)
						tot += 1
					End If
					ptrMem = dnsRecord.pNext
				End While
				DnsRecordListFree(ptr, 1) ' 1 is DnsFreeRecordList: the records are copied into dt
				'we have all for MX records in the DataTable 
				ds.Tables.Add(dt)
				drv1 = ds.Tables(0).DefaultView
				' Ascending sort puts the lowest preference value, the most preferred server,
				' first.
				drv1.Sort = "Order"
				If tot = 0 Then
					strErrorMessage = "1"
				End If
			End If

			' A failed query leaves drv1 as the empty view created above, so it reaches this
			' fallback: "mail.<domain>" at 10, then the domain itself at 20.
			If drv1 IsNot Nothing Then
				If drv1.Count = 0 Then
					row = dt.NewRow()
					row.Item("Order") = 10
					row.Item("MXRecord") = "mail." & domain
					dt.Rows.Add(row)

					row = dt.NewRow()
					row.Item("Order") = 20
					row.Item("MXRecord") = domain
					dt.Rows.Add(row)
					' A query that succeeded with no MX records has added dt already.
					If Not ds.Tables.Contains(dt.TableName) Then ds.Tables.Add(dt)
					drv1 = ds.Tables(0).DefaultView
				End If
			Else
				row = dt.NewRow()
				row.Item("Order") = 10
				row.Item("MXRecord") = "MAIL." & domain
				dt.Rows.Add(row)

				row = dt.NewRow()
				row.Item("Order") = 20
				row.Item("MXRecord") = domain  'sometimes ppl get lucky missing a record
				dt.Rows.Add(row)
				ds.Tables.Add(dt)
				drv1 = ds.Tables(0).DefaultView
			End If

			Return drv1
		Catch ex As Exception
			strError = ex.Message
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Fields mirror the DNS_RECORD header followed by its MX data; reordering or resizing any
	''' field shifts where pNameExchange and wPreference are read from.
	''' </summary>
	Private Structure MXRecord
		Public pNext As IntPtr
		Public pName As String
		Public wType As Short
		Public wDataLength As Short
		Public flags As Integer
		Public dwTtl As Integer
		Public dwReserved As Integer
		Public pNameExchange As IntPtr
		Public wPreference As Short
		Public Pad As Short
	End Structure

	Private Enum QueryOptions As Integer
		DNS_QUERY_ACCEPT_TRUNCATED_RESPONSE = 1
		DNS_QUERY_BYPASS_CACHE = 8
		DNS_QUERY_DONT_RESET_TTL_VALUES = 1048576
		DNS_QUERY_NO_HOSTS_FILE = 64
		DNS_QUERY_NO_LOCAL_NAME = 32
		DNS_QUERY_NO_NETBT = 128
		DNS_QUERY_NO_RECURSION = 4
		DNS_QUERY_NO_WIRE_QUERY = 16
		DNS_QUERY_RESERVED = -16777216
		DNS_QUERY_RETURN_MESSAGE = 512
		DNS_QUERY_STANDARD = 0
		DNS_QUERY_TREAT_AS_FQDN = 4096
		DNS_QUERY_USE_TCP_ONLY = 2
		DNS_QUERY_WIRE_ONLY = 256
	End Enum

	Private Enum QueryTypes As Integer
		DNS_TYPE_MX = 15
	End Enum

   End Class
