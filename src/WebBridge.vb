Imports System
Imports System.Net
Imports System.IO
Imports System.Windows.Forms

Public Class WebBridge
    ''' <summary>
    ''' The account is fixed and has no setter.
    ''' </summary>
    Private _acc As String = "demo_account"
    Private _mydbname As String
    Private _mytblname As String
    Private _url As String
    Private _pdata As Object
    Private _rsp As String
    Private _action As String

    'passes the Action to the a*.php file to perform action
    Public Property Action() As String
        Get
            Return Me._action
        End Get
        Set(ByVal value As String)
            Me._action = value
        End Set
    End Property
    Public Property DbName() As String
        Get
            Return Me._mydbname
        End Get
        Set(ByVal vName As String)
            Me._mydbname = vName
        End Set
    End Property
    Public Property TblName() As String
        Get
            Return Me._mytblname
        End Get
        Set(ByVal vName As String)
            Me._mytblname = vName
        End Set
    End Property

    'has to be written as a ByteString , eg Write(ByteString,0,ByteString.length)
    'Will be concatenated with the PostData, where PostData can contain the fields
    'set to be sent as a&b&c...
    Public ReadOnly Property Account() As String
        Get
            Return Me._acc
        End Get
    End Property

    'Our WebScript URL
    Public Property URL() As String
        Get
            Return Me._url
        End Get
        Set(ByVal vURL As String)
            Me._url = vURL
        End Set
    End Property

    'Return the PostData to be posted
    'constucts the PostData and the account by adding concatenating the
    'ASCII representation
    'Returns a Byte Array
    Public Property PostData() As Object
        Get
            Dim bacc() As Byte                                 ' Byte Array Account
            Dim bpd() As Byte                                  ' Byte Array PostData
            Dim tlen As Integer                                ' Total Length
            Dim dpd As String                                  ' Converted PostData
            Dim sacc As String                                 ' String Account
            Dim bpostdata() As Byte                            ' Byte Array containing both bacc and bpd

            With Me
                ' Values are joined as is without URL encoding, so they must not contain & or =.
                ' Example: DbName "d", TblName "t", Action "get" and form data "x=1" give
                ' "Db=d&Tbl=t&acc=demo_account&action=get&x=1".
                sacc = "Db=" & .DbName & "&Tbl=" & .TblName & "&acc=" & .Account & "&action=" & .Action & "&"
                bacc = System.Text.Encoding.UTF8.GetBytes(sacc)
                ' The form data must be a string of name=value pairs joined by &. If it was never
                ' set, GetBytes receives Nothing and throws.
                dpd = ._pdata
                bpd = System.Text.Encoding.UTF8.GetBytes(dpd)

            End With
            tlen = bacc.Length + bpd.Length
            ' An upper bound of tlen - 1 gives exactly tlen bytes, with the account part first and
            ' the form data after it.
            ReDim bpostdata(tlen - 1)
            bacc.CopyTo(bpostdata, 0)
            bpd.CopyTo(bpostdata, bacc.Length)
            Return bpostdata
        End Get
        Set(ByVal vPostData As Object)
            Me._pdata = vPostData
        End Set
    End Property
    'Returns the response from the WebScript ias*.php
    Public ReadOnly Property XMLResponse() As String
        Get
            Return Me._rsp
        End Get
    End Property

    'Sends the Request to ias*.php
    'Returns False On  Error with the application going to message loop
    Public Function Connect() As Boolean
        Dim req As WebRequest = System.Net.WebRequest.Create(Me.URL)

        With req
            .Method = "POST"
            .ContentType = "application/x-www-form-urlencoded"
        End With

        If SendData(req, Me.PostData) Then
            ' _rsp changes only after a successful send, so a failed send leaves the previous
            ' reply in place. A reply that could not be had (an error status) is Nothing.
            Me._rsp = Me.GetXMLResponse(req)
            Return Me._rsp IsNot Nothing
        End If
        Return False
    End Function

    'Prepares the Request by Writing data with the req.write
    Private Function SendData(ByRef req As WebRequest, ByVal data As Byte()) As Boolean
        Dim rqstr As Stream


        ' ContentLength must be set before GetRequestStream, because setting it afterwards throws.
        req.ContentLength = data.Length
        Try
            rqstr = req.GetRequestStream()
            rqstr.Write(data, 0, data.Length)
            rqstr.Close()
        Catch e As Exception
            MessageBox.Show(e.Message, "Send Data", MessageBoxButtons.OK)
            Return False
        End Try
        Return True
    End Function

    Private Function GetXMLResponse(ByRef req As WebRequest) As String
        Dim rsp As WebResponse
        Dim rspstream As Stream
        Dim rspreader As StreamReader

        Try
            rsp = req.GetResponse()
            rspstream = rsp.GetResponseStream()
            rspreader = New StreamReader(rspstream)
            ' Closing the response frees its connection; left open, the third request to the same
            ' server waits for a free connection until it times out.
            GetXMLResponse = rspreader.ReadToEnd
            rsp.Close()
        Catch e As Exception
            ' A 500 error is passed over without a message. In both branches the function returns
            ' Nothing, so Connect returns False; an error status's own response is closed too.
            If TypeOf e Is WebException AndAlso CType(e, WebException).Response IsNot Nothing Then CType(e, WebException).Response.Close()
            If e.Message.Contains("500") Then
                Return Nothing
            Else
                MessageBox.Show(e.Message, "Send Data", MessageBoxButtons.OK)
                Return Nothing
            End If

        End Try
    End Function
End Class
