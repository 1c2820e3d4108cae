''' <summary>
''' Raises redirectSMS with the values it was made with, on a thread of its own.
''' </summary>
Public Class myThread
    ''' <summary>
    ''' Raised on the thread that startThread1 creates, so handlers run off the UI thread.
    ''' </summary>
    Public Event redirectSMS(ByVal sender As String, ByVal userdata As String, ByVal content_Id As tableGSMOutbox.enum_content_type, ByVal smsTime As String, ByVal receiver As String)

    ''' <summary>
    ''' The values are fixed at construction and passed unchanged to every raise.
    ''' </summary>
    Private m_sender As String
    Private m_userdata As String
    Private m_content_Id As tableGSMOutbox.enum_content_type
    Private m_smsTime As String
    Private m_receiver As String

    Public Sub New(ByVal sender As String, ByVal userdata As String, ByVal content_Id As tableGSMOutbox.enum_content_type, ByVal smsTime As String, ByVal receiver As String)
        m_sender = sender
        m_userdata = userdata
        m_content_Id = content_Id
        m_smsTime = smsTime
        m_receiver = receiver
    End Sub

    ''' <summary>
    ''' Each call starts one more thread, which raises the event once and then ends.
    ''' </summary>
    Public Sub startThread1()
        Dim trd As New System.Threading.Thread(AddressOf run)
        trd.Start()
    End Sub

    Private Sub run()
        RaiseEvent redirectSMS(m_sender, m_userdata, m_content_Id, m_smsTime, m_receiver)
    End Sub
End Class
