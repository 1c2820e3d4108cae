Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.IO

'*********************************************************
' Table Name : GSMOutbox
' Primary Key: Id
'*********************************************************

Public Class tableGSMOutbox
	Implements IDisposable
	Implements IDBClass

    ' #### DYNAMIC CODE START - Part 1: PRIVATE VARIABLES ####

    '=============== NOTE ================
    'The following variable declarations have been DYNAMICALLY generated
    'based on table structure information.

    ' PUT YOUR OWN CODE AT THE DESIGNATED AREAS DEFINED BELOW - NOTICE ' <--> ' <--> '
    ' OTHERWISE YOUR CUSTOMER CODE WILL BE LOST IF YOU RE-GENERATE IT AGAIN LATER SOMETIME

    Public strTableName As String = "GSMOutbox"

    Private m_ErrorLogFile As String

    Private m_ds As DataSet
    Private m_dsIndex As Integer = 0 ' Must be set to 0 before any data access
    Private m_dbConn As OleDbConnection ' Must be assigned before any data access
    Private m_ErrMessage As String ' holds the error message, if any

    Private m_SqlTrn As OleDbTransaction = Nothing ' if not set, is nothing.

    ' PUT YOUR OWN CODE AT THE DESIGNATED AREAS DEFINED BELOW - NOTICE ' <--> ' <--> '
    ' OTHERWISE YOUR CUSTOMER CODE WILL BE LOST IF YOU RE-GENERATE IT AGAIN LATER SOMETIME

    '<field Name="timestamp" DataType="DateTime" AllowEmpty="True" Required="False">
    Private m_timestamp As DateTime
    '<field Name="Id" DataType="Integer" AllowEmpty="False" Required="False">
    Private m_Id As Long
    '<field Name="msgIdx" DataType="Integer" AllowEmpty="False" Required="True">
    Private m_msgIdx As Long
    '<field Name="content_id" DataType="SmallInt" AllowEmpty="False" Required="True">
    Private m_content_id As enum_content_type
        Enum enum_content_type
			[_7Bit] = 1
			[_7Bit_Flash] = 2
			[_8Bit_UDH] = 3
			[_8Bit] = 4
			[_Unicode] = 5
			[_Unicode_Flash] = 6
			[_7Bit_Flash_Report] = 7
			[_7Bit_Report] = 8
			[_Unicode_Report] = 9
			[_Unicode_Flash_Report] = 10
        End Enum
    '<field Name="receiverno" DataType="String" AllowEmpty="False" Required="True">
    Private m_receiverno As String
    '<field Name="userdata" DataType="String" AllowEmpty="False" Required="True">
    Private m_userdata As String
    '<field Name="Status_id" DataType="SmallInt" AllowEmpty="False" Required="True">
    Private m_Status_id As enum_status
        Enum enum_status
			Unread = 1
			Read = 2
			Pending_Unread = 3
			Pending_Read = 4
			Sending_Unread = 5
			Sending_Read = 6
			Failed_Unread = 7
			Failed_Read = 8
        End Enum
    '<field Name="errmsg" DataType="String" AllowEmpty="True" Required="False">
    Private m_errmsg As String
    '<field Name="sender" DataType="String" AllowEmpty="False" Required="False">
    Private m_sender As String
    '<field Name="folder" DataType="SmallInt" AllowEmpty="False" Required="False">
    Private m_folder As enum_Folder
        Enum enum_Folder
			Inbox = 1
			Outbox = 2
			SentItems = 3
        End Enum
    '<field Name="smsTime" DataType="String" AllowEmpty="False" Required="False">
    Private m_smsTime As String
    '<field Name="sentTime" DataType="String" AllowEmpty="False" Required="False">
    Private m_sentTime As String
    '<field Name="deleted" DataType="SmallInt" AllowEmpty="False" Required="False">
    Private m_deleted As Integer
    '<field Name="Hide" DataType="SmallInt" AllowEmpty="False" Required="True">
    Private m_Hide As Integer
    Public LinkToContentType As tableContentType

    ' #### DYNAMIC CODE END - Part 1: PRIVATE VARIABLES ####

    Public Sub New(ByRef dbConn As OleDbConnection)
        ' #### DYNAMIC CODE START - Part 2: INITIALIZED VALUES ####

        ' #### DYNAMIC CODE END - Part 2: INITIALIZED VALUES ####

        ' Initiate the DataSet
        m_ds = New DataSet(strTableName)

        ' Initiate the Database Connection
        m_dbConn = dbConn

        ' Instantiate Link Tables

        LinkToContentType = New tableContentType(m_dbConn)

    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' When the object is being terminated, we will clean created dataset
        m_ds.Dispose()

        m_ds = Nothing

        ' Dispose Link Tables

        LinkToContentType.Dispose()

    End Sub

    Private Function LoadSearchedResult(ByVal Index As Integer) As Boolean
        ' When this function is called, we assume that there is a query
        ' had been run already. We will load the value based on the Index value

        Try
            If m_ds.Tables(strTableName).Rows.Count <= 0 And Index = 0 Then

                m_ErrMessage = "0 Record found."
                Return False
            ElseIf m_ds.Tables(strTableName).Rows.Count <= Index Or Index < 0 Then
                ' Index value is overflowing the current dataset container
                ' or less than 0
                Return False
            End If
        Catch exp As Exception
            m_ErrMessage = exp.Message
            Return False
        End Try

        ' read current record value

        With m_ds.Tables(strTableName).Rows(Index)

            ' #### DYNAMIC CODE START - Part 3: LOAD TABLE FIELDS ####

            '=============== NOTE ================
            'The following field assignment statements have been DYNAMICALLY
            'generated based on table structure information.
            'Each field is enclosed with a try - catch block to catch exceptions.

            ' PUT YOUR OWN CODE AT THE DESIGNATED AREAS DEFINED BELOW - NOTICE ' <--> ' <--> '
            ' OTHERWISE YOUR CUSTOMER CODE WILL BE LOST IF YOU RE-GENERATE IT AGAIN LATER SOMETIME

            '<field Name="timestamp" DataType="DateTime" AllowEmpty="True" Required="False">
            ' set m_timestamp value from database. If value is null, keep the current value
            Try
                m_timestamp = .Item("timestamp")
            Catch exp As Exception
                ' this error can be ignored
            End Try
            '<field Name="Id" DataType="Integer" AllowEmpty="False" Required="False">
            ' set m_Id value from database. If value is null, set to default value
            Try
                m_Id = .Item("Id")
            Catch exp As Exception
                ' If null, set the default value
                m_Id = Nothing
            End Try
            '<field Name="msgIdx" DataType="Integer" AllowEmpty="False" Required="True">
            ' set m_msgIdx value from database. If value is null, set to default value
            Try
                m_msgIdx = .Item("msgIdx")
            Catch exp As Exception
                ' If null, set the default value
                m_msgIdx = Nothing
            End Try
            '<field Name="content_id" DataType="SmallInt" AllowEmpty="False" Required="True">
            ' set m_content_id value from database. If value is null, set to default value
            Try
                m_content_id = .Item("content_id")
            Catch exp As Exception
                ' If null, set the default value
                m_content_id = Nothing
            End Try
            '<field Name="receiverno" DataType="String" AllowEmpty="False" Required="True">
            ' set m_receiverno value from database. If value is null, set to default value
            Try
                m_receiverno = .Item("receiverno")
            Catch exp As Exception
                ' If null, set the default value
                m_receiverno = ""
            End Try
            '<field Name="userdata" DataType="String" AllowEmpty="False" Required="True">
            ' set m_userdata value from database. If value is null, set to default value
            Try
                m_userdata = .Item("userdata")
            Catch exp As Exception
                ' If null, set the default value
                m_userdata = ""
            End Try
            '<field Name="Status_id" DataType="SmallInt" AllowEmpty="False" Required="True">
            ' set m_Status_id value from database. If value is null, set to default value
            Try
                m_Status_id = .Item("Status_id")
            Catch exp As Exception
                ' If null, set the default value
                m_Status_id = Nothing
            End Try
            '<field Name="errmsg" DataType="String" AllowEmpty="True" Required="False">
            ' set m_errmsg value from database. If value is null, set to default value
            Try
                m_errmsg = .Item("errmsg")
            Catch exp As Exception
                ' If null, set the default value
                m_errmsg = ""
            End Try
            '<field Name="sender" DataType="String" AllowEmpty="False" Required="False">
            ' set m_sender value from database. If value is null, set to default value
            Try
                m_sender = .Item("sender")
            Catch exp As Exception
                ' If null, set the default value
                m_sender = ""
            End Try
            '<field Name="folder" DataType="SmallInt" AllowEmpty="False" Required="False">
            ' set m_folder value from database. If value is null, set to default value
            Try
                m_folder = .Item("folder")
            Catch exp As Exception
                ' If null, set the default value
                m_folder = Nothing
            End Try
            '<field Name="smsTime" DataType="String" AllowEmpty="False" Required="False">
            ' set m_smsTime value from database. If value is null, set to default value
            Try
                m_smsTime = .Item("smsTime")
            Catch exp As Exception
                ' If null, set the default value
                m_smsTime = ""
            End Try
            '<field Name="sentTime" DataType="String" AllowEmpty="False" Required="False">
            ' set m_sentTime value from database. If value is null, set to default value
            Try
                m_sentTime = .Item("sentTime")
            Catch exp As Exception
                ' If null, set the default value
                m_sentTime = ""
            End Try
            '<field Name="deleted" DataType="SmallInt" AllowEmpty="False" Required="False">
            ' set m_deleted value from database. If value is null, set to default value
            Try
                m_deleted = .Item("deleted")
            Catch exp As Exception
                ' If null, set the default value
                m_deleted = 0
            End Try
            '<field Name="Hide" DataType="SmallInt" AllowEmpty="False" Required="True">
            ' set m_Hide value from database. If value is null, set to default value
            Try
                m_Hide = .Item("Hide")
            Catch exp As Exception
                ' If null, set the default value
                m_Hide = 0
            End Try

            ' For each searched row, the Linked tables object will be instantiated
            ' and their data is loaded with m_SqlTrn related to current Transaction.

            ' Load LinkToContentType
            With LinkToContentType
                .sqlTrn = Me.m_SqlTrn ' Must be set before calling search
                If Not (.searchByid(m_content_id, "=") And .MoveFirst()) Then
                    m_ErrMessage = .ErrMessage
                End If
            End With

            ' #### DYNAMIC CODE END - Part 3: LOAD TABLE FIELDS ####

        End With ' End of ds.Tables(strTableName).Rows(Index)

        Return True
    End Function

    Public Function MoveFirst() As Boolean Implements IDBClass.MoveFirst

        ' Data tracking pointer will be moved to first record and
        ' values will be loaded. Will return a False if no
        ' record available

        m_dsIndex = 0

        ' Load the data into class
        Return LoadSearchedResult(m_dsIndex)

    End Function

    Public Function MoveNext() As Boolean Implements IDBClass.MoveNext

        ' Data tracking pointer will be moved to next record and
        ' values will be loaded. Will return 
        ' a False if no record available

        If LoadSearchedResult(m_dsIndex + 1) = True Then
            ' increment count
            m_dsIndex = m_dsIndex + 1
            Return True
        Else
            ' step past the last record so that IsEndOfRecord returns True
            If m_ds.Tables.Contains(strTableName) AndAlso m_dsIndex + 1 = m_ds.Tables(strTableName).Rows.Count Then
                m_dsIndex = m_dsIndex + 1
            End If
            Return False
        End If

    End Function

    Public Function MovePrevious() As Boolean Implements IDBClass.MovePrevious

        ' Data tracking pointer will be moved to previous record and
        ' values will be loaded. Will return 
        ' a False if no record available

        If LoadSearchedResult(m_dsIndex - 1) = True Then
            ' decrement count
            m_dsIndex = m_dsIndex - 1
            Return True
        Else
            Return False
        End If

    End Function

    Public Function MoveTo(ByVal vRow As Integer) As Boolean Implements IDBClass.MoveTo

        m_dsIndex = vRow

        ' Load the data into class
        Return LoadSearchedResult(m_dsIndex)

    End Function
    Public Function IsEndOfRecord() As Boolean Implements IDBClass.IsEndOfRecord
        ' Check for the end of record.
        ' If end of record. Returns True, otherwise, False.

        Return (m_ds.Tables(strTableName).Rows.Count <= m_dsIndex)

    End Function
    Public Function getTotalRecordsFound() As Integer Implements IDBClass.getTotalRecordsFound
        ' Returns the total number of records found based on the 
        ' search query given earlier.

        Return m_ds.Tables(strTableName).Rows.Count

    End Function
    Public Function searchBytimestamp(ByVal timestamp As DateTime, Optional ByVal matchWholeWord As Boolean = False) As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable
        If matchWholeWord Then
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] = '" & Replace(CStr(timestamp), "'", "''") & "'"
        Else
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [timestamp] LIKE '%" & Replace(CStr(timestamp), "'", "''") & "%'"
        End If

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchById(ByVal Id As Long, Optional ByVal strLogic As String = "=") As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable

        SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [Id] " & strLogic & " " & CStr(Id)

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function
    Public Function searchBymsgIdx(ByVal msgIdx As Long, Optional ByVal strLogic As String = "=") As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable

        SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [msgIdx] " & strLogic & " " & CStr(msgIdx)

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchBycontent_id(ByVal content_id As enum_content_type, Optional ByVal strLogic As String = "=") As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable

        SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [content_id] " & strLogic & " " & CStr(content_id)

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function
    Public Function searchByreceiverno(ByVal receiverno As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable
        If matchWholeWord Then
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [receiverno] = '" & Replace(receiverno, "'", "''") & "'"
        Else
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [receiverno] LIKE '%" & Replace(receiverno, "'", "''") & "%'"
        End If

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function
    Public Function searchByuserdata(ByVal userdata As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable
        If matchWholeWord Then
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [userdata] = '" & Replace(userdata, "'", "''") & "'"
        Else
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [userdata] LIKE '%" & Replace(userdata, "'", "''") & "%'"
        End If

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchByStatus_id(ByVal Status_id As enum_status, Optional ByVal strLogic As String = "=") As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable

        SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [Status_id] " & strLogic & " " & CStr(Status_id)

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function
    Public Function searchByerrmsg(ByVal errmsg As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable
        If matchWholeWord Then
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [errmsg] = '" & Replace(errmsg, "'", "''") & "'"
        Else
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [errmsg] LIKE '%" & Replace(errmsg, "'", "''") & "%'"
        End If

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function
    Public Function searchBysender(ByVal sender As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable
        If matchWholeWord Then
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [sender] = '" & Replace(sender, "'", "''") & "'"
        Else
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [sender] LIKE '%" & Replace(sender, "'", "''") & "%'"
        End If

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchByfolder(ByVal folder As enum_Folder, Optional ByVal strLogic As String = "=") As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable

        SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [folder] " & strLogic & " " & CStr(folder)

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function searchBysmsTime(ByVal smsTime As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable
        If matchWholeWord Then
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [smsTime] = '" & Replace(smsTime, "'", "''") & "'"
        Else
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [smsTime] LIKE '%" & Replace(smsTime, "'", "''") & "%'"
        End If

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function
    Public Function searchBysentTime(ByVal sentTime As String, Optional ByVal matchWholeWord As Boolean = False) As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable
        If matchWholeWord Then
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [sentTime] = '" & Replace(sentTime, "'", "''") & "'"
        Else
            SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [sentTime] LIKE '%" & Replace(sentTime, "'", "''") & "%'"
        End If

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function
    Public Function searchBydeleted(ByVal deleted As Integer, Optional ByVal strLogic As String = "=") As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable

        SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [deleted] " & strLogic & " " & CStr(deleted)

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function
    Public Function searchByHide(ByVal Hide As Integer, Optional ByVal strLogic As String = "=") As Boolean

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String

        ' the WHERE part must begins with a variable

        SqlStr = "SELECT * FROM [" & strTableName & "] WHERE [Hide] " & strLogic & " " & CStr(Hide)

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function
    ' Get the whole tables based on the WhereExpression given
    ' If no WhereExpression given, the whole table will be returned as DataSet

    Public Function SelectAll(Optional ByVal WhereExpression As String = "") As Boolean Implements IDBClass.SelectAll

        ' Search for the records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SqlStr As String = "SELECT * FROM [" & strTableName & "] " & WhereExpression

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SqlStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function Update() As Boolean Implements IDBClass.Update
        ' Write the data into database
        ' Set the ErrMsg property in case of any error. Return False
        ' Return True if succesful.

        Dim stSQL As String
        stSQL = getUpdateStatement()

        If ExecSQL(stSQL, m_dbConn, m_ErrMessage, m_SqlTrn) = True Then
            ' update the value of m_ds based on m_dsIndex
            If m_ds.Tables.Contains(strTableName) AndAlso m_dsIndex < m_ds.Tables(strTableName).Rows.Count Then
            With m_ds.Tables(strTableName).Rows(m_dsIndex)

                ' #### DYNAMIC CODE START - Part 4: UPDATE BY ROW ####

                '=============== NOTE ================
                'The following updating statements have been DYNAMICALLY generated
                'based on table structure information.

                ' PUT YOUR OWN CODE AT THE DESIGNATED AREAS DEFINED BELOW - NOTICE ' <--> ' <--> '
                ' OTHERWISE YOUR CUSTOMER CODE WILL BE LOST IF YOU RE-GENERATE IT AGAIN LATER SOMETIME

                '<field Name="timestamp" DataType="DateTime" AllowEmpty="True" Required="False">
                .Item("timestamp") = m_timestamp
                '<field Name="msgIdx" DataType="Integer" AllowEmpty="False" Required="True">
                .Item("msgIdx") = m_msgIdx
                '<field Name="content_id" DataType="SmallInt" AllowEmpty="False" Required="True">
                .Item("content_id") = m_content_id
                '<field Name="receiverno" DataType="String" AllowEmpty="False" Required="True">
                .Item("receiverno") = m_receiverno
                '<field Name="userdata" DataType="String" AllowEmpty="False" Required="True">
                .Item("userdata") = m_userdata
                '<field Name="Status_id" DataType="SmallInt" AllowEmpty="False" Required="True">
                .Item("Status_id") = m_Status_id
                '<field Name="errmsg" DataType="String" AllowEmpty="True" Required="False">
                .Item("errmsg") = m_errmsg
                '<field Name="sender" DataType="String" AllowEmpty="False" Required="False">
                .Item("sender") = m_sender
                '<field Name="folder" DataType="SmallInt" AllowEmpty="False" Required="False">
                .Item("folder") = m_folder
                '<field Name="smsTime" DataType="String" AllowEmpty="False" Required="False">
                .Item("smsTime") = m_smsTime
                '<field Name="sentTime" DataType="String" AllowEmpty="False" Required="False">
                .Item("sentTime") = m_sentTime
                '<field Name="deleted" DataType="SmallInt" AllowEmpty="False" Required="False">
                .Item("deleted") = m_deleted
                '<field Name="Hide" DataType="SmallInt" AllowEmpty="False" Required="True">
                .Item("Hide") = m_Hide

                ' #### DYNAMIC CODE END - Part 4: UPDATE BY ROW ####

            End With
            End If

            Return True
        Else
            Return False
        End If

    End Function

    Public Function UpdateKeepLog() As Boolean

        ' Write the update statement into the log file

        Return UpdateKeepLog(m_ErrorLogFile)

    End Function

    Public Function getUpdateStatement() As String

        ' Return the update statement 

        Dim strSQL As String

        ' #### DYNAMIC CODE START - Part 14: GEN UPDATE STATEMENT ####

        '=============== NOTE ================
        'The following UPDATE SQL statement has been DYNAMICALLY generated
        'based on table structure information.

        ' PUT YOUR OWN CODE AT THE DESIGNATED AREAS DEFINED BELOW - NOTICE ' <--> ' <--> '
        ' OTHERWISE YOUR CUSTOMER CODE WILL BE LOST IF YOU RE-GENERATE IT AGAIN LATER SOMETIME

        ' remember to add single quote to all string fields
        strSQL = "UPDATE [" & strTableName & "] SET " & _
        "[timestamp] = '" & Replace(CStr(m_timestamp), "'", "''") & "'," & _
        "[msgIdx] = " & CStr(m_msgIdx) & "," & _
        "[content_id] = " & CStr(m_content_id) & "," & _
        "[receiverno] = '" & Replace(m_receiverno, "'", "''") & "'," & _
        "[userdata] = '" & Replace(m_userdata, "'", "''") & "'," & _
        "[Status_id] = " & CStr(m_Status_id) & "," & _
        "[errmsg] = '" & Replace(m_errmsg, "'", "''") & "'," & _
        "[sender] = '" & Replace(m_sender, "'", "''") & "'," & _
        "[folder] = " & CStr(m_folder) & "," & _
        "[smsTime] = '" & Replace(m_smsTime, "'", "''") & "'," & _
        "[sentTime] = '" & Replace(m_sentTime, "'", "''") & "'," & _
        "[deleted] = " & CStr(m_deleted) & "," & _
        "[Hide] = " & CStr(m_Hide) & " WHERE [Id] = " & CStr(m_Id)

        ' #### DYNAMIC CODE END - Part 14: GEN UPDATE STATEMENT ####

        Return strSQL

    End Function

    Public Function UpdateKeepLog(ByVal LogFile As String) As Boolean

        ' Write the update statement into the given log file
        ' Return True when done.

        Dim objStreamWriter As StreamWriter
        Dim strSQL As String

        objStreamWriter = New StreamWriter(LogFile, True)
        strSQL = getUpdateStatement()
        objStreamWriter.WriteLine(strSQL)
        objStreamWriter.Close()

        Return True

    End Function

    Public Function AddNew() As Boolean Implements IDBClass.AddNew

        ' Write the data into database
        ' Set the ErrMsg property in case of any error. Return False
        ' Return True if succesful.

        Dim stSQL As String

        stSQL = getAddNewStatement()

        If ExecSQL(stSQL, m_dbConn, m_ErrMessage, m_SqlTrn) = True Then
            ' Run the sql to get the value of the Primary Key for that newly added record

            stSQL = "SELECT @@IDENTITY as MaxId"
            Return getSingleValueBySQL(stSQL, Me.strTableName, "MaxId", m_Id, m_dbConn, Me.m_ErrMessage, m_SqlTrn)
        Else
            Return False
        End If

    End Function

    Public Function getAddNewStatement() As String

        ' Return the strSQL for insert statement
        Dim strSQL As String
        ' #### DYNAMIC CODE START - Part 18: GEN INSERT STATEMENT ####

        '=============== NOTE ================
        'The following INSERT SQL statement has been DYNAMICALLY generated
        'based on table structure information.

        ' PUT YOUR OWN CODE AT THE DESIGNATED AREAS DEFINED BELOW - NOTICE ' <--> ' <--> '
        ' OTHERWISE YOUR CUSTOMER CODE WILL BE LOST IF YOU RE-GENERATE IT AGAIN LATER SOMETIME

        ' remember to add single quote to all string fields
        strSQL = "INSERT INTO [" & strTableName & "]([msgIdx],[content_id],[receiverno],[userdata],[Status_id],[errmsg],[sender],[folder],[smsTime],[sentTime],[deleted],[Hide]) VALUES(" & _
        CStr(m_msgIdx) & "," & _
        CStr(m_content_id) & ",'" & _
        Replace(m_receiverno, "'", "''") & "','" & _
        Replace(m_userdata, "'", "''") & "'," & _
        CStr(m_Status_id) & ",'" & _
        Replace(m_errmsg, "'", "''") & "','" & _
        Replace(m_sender, "'", "''") & "'," & _
        CStr(m_folder) & ",'" & _
        Replace(m_smsTime, "'", "''") & "','" & _
        Replace(m_sentTime, "'", "''") & "'," & _
        CStr(m_deleted) & "," & _
        CStr(m_Hide) & ")"

        ' #### DYNAMIC CODE END - Part 18: GEN INSERT STATEMENT ####

        Return strSQL

    End Function
    Public Function AddNewKeepLog() As Boolean


        Return AddNewKeepLog(m_ErrorLogFile)


    End Function

    Public Function AddNewKeepLog(ByVal LogFile As String) As Boolean

        ' Write the insert statement into the given log file
        ' Return True when done.

        Dim objStreamWriter As StreamWriter

        Dim stISQL As String
        objStreamWriter = New StreamWriter(LogFile, True)

        stISQL = getAddNewStatement()

        objStreamWriter.WriteLine(stISQL)

        objStreamWriter.Close()

        Return True

    End Function

    Public Function Delete() As Boolean Implements IDBClass.Delete

        ' Return True if delete successful
        ' Return False if this record is not successfully deleted and
        ' set the ErrMsg property
        Dim strSQL As String

        strSQL = getDeleteStatement()

        Return ExecSQL(strSQL, m_dbConn, m_ErrMessage, m_SqlTrn)

    End Function

    Public Function getDeleteStatement() As String

        ' Delete only 1 record based on the current 
        ' ID Key Value
        Dim strSQL As String
        strSQL = "DELETE FROM [" & strTableName & "]" & " WHERE Id = " & CStr(m_Id)

        Return strSQL

    End Function

    Public Function DeleteKeepLog() As Boolean

        ' Write the delete statement into the log file

        Return DeleteKeepLog(m_ErrorLogFile)

    End Function

    Public Function DeleteKeepLog(ByVal LogFile As String) As Boolean

        ' Write the delete statement into the given log file
        ' Return True when done.

        Dim objStreamWriter As StreamWriter
        Dim strSQL As String
        objStreamWriter = New StreamWriter(LogFile, True)
        strSQL = getDeleteStatement()
        objStreamWriter.WriteLine(strSQL)
        objStreamWriter.Close()

        Return True

    End Function
    Public Function SelectTopOne(ByVal strTelcoPrefix As String) As Boolean
        Dim SQLStr As String
        SQLStr = "SELECT TOP 1 * FROM [" & strTableName & "] WHERE Left(receiverno,4) IN (" & strTelcoPrefix & ") AND Status_id = 2 ORDER BY priority DESC"

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SQLStr, strTableName, m_ds, m_dbConn, m_ErrMessage, Nothing)


    End Function
    Public Function SelectTop5(Optional ByVal WhereExpression As String = "") As Boolean
        ' Search for the top 5 records based on the searching criteria given and
        ' return a DataSet as a result of query

        Dim SQLStr As String = "SELECT TOP 5 * FROM [" & strTableName & "] " & WhereExpression

        ' reset the index to 0
        m_dsIndex = 0

        Try
            m_ds.Tables(strTableName).Clear()
        Catch exp As Exception
        End Try

        ' Run the query based on the search criteria given
        Return getDataSetBySQL(SQLStr, strTableName, m_ds, m_dbConn, m_ErrMessage, m_SqlTrn)
    End Function
    Public Property ErrorLogFile() As String Implements IDBClass.ErrorLogFile
        Get
            If m_ErrorLogFile Is Nothing Then
                Return ""
            Else
                Return m_ErrorLogFile
            End If
        End Get
        Set(ByVal Value As String)
            m_ErrorLogFile = Value
        End Set
    End Property


    Public Property ds() As DataSet Implements IDBClass.ds
        Get
            Return m_ds
        End Get
        Set(ByVal Value As DataSet)
            m_ds = Value
        End Set
    End Property

    Public Property dbConn() As OleDbConnection Implements IDBClass.dbConn
        Get
            Return m_dbConn
        End Get
        Set(ByVal Value As OleDbConnection)
            m_dbConn = Value
        End Set
    End Property


    Public Property ErrMessage() As String Implements IDBClass.ErrMessage
        Get
            If m_ErrMessage Is Nothing Then
                Return ""
            Else
                Return m_ErrMessage
            End If
        End Get
        Set(ByVal Value As String)
            m_ErrMessage = Value
        End Set
    End Property

    Public Property SqlTrn() As OleDbTransaction Implements IDBClass.SqlTrn

        Get
            SqlTrn = Me.m_SqlTrn
        End Get

        Set(ByVal Value As OleDbTransaction)
            Me.m_SqlTrn = Value ' Must be assigned before data can be accessed.
        End Set

    End Property


    '<field Name="timestamp" DataType="DateTime" AllowEmpty="True" Required="False">
	Public Property timestamp() As DateTime
		Get
			timestamp = Me.m_timestamp
		End Get
		Set(ByVal Value As DateTime)
			Me.m_timestamp = Value
		End Set
	End Property
    '<field Name="Id" DataType="Integer" AllowEmpty="False" Required="False">
    Public Property Id() As Long
        Get
            Id = Me.m_Id
        End Get
        Set(ByVal Value As Long)
            Me.m_Id = Value
        End Set
    End Property
    '<field Name="msgIdx" DataType="Integer" AllowEmpty="False" Required="True">
    Public Property msgIdx() As Long
        Get
            msgIdx = Me.m_msgIdx
        End Get
        Set(ByVal Value As Long)
            Me.m_msgIdx = Value
        End Set
    End Property
    '<field Name="content_id" DataType="SmallInt" AllowEmpty="False" Required="True">
	Public Property content_id() As enum_content_type
		Get
			content_id = Me.m_content_id
		End Get
		Set(ByVal Value As enum_content_type)
			Me.m_content_id = Value
		End Set
	End Property
    '<field Name="receiverno" DataType="String" AllowEmpty="False" Required="True">
    Public Property receiverno() As String
        Get
            If m_receiverno Is Nothing Then
                receiverno = ""
            Else
                receiverno = Me.m_receiverno
            End If
        End Get
        Set(ByVal Value As String)
            Me.m_receiverno = Value
        End Set
    End Property
    '<field Name="userdata" DataType="String" AllowEmpty="False" Required="True">
    Public Property userdata() As String
        Get
            If m_userdata Is Nothing Then
                userdata = ""
            Else
                userdata = Me.m_userdata
            End If
        End Get
        Set(ByVal Value As String)
            Me.m_userdata = Value
        End Set
    End Property
    '<field Name="Status_id" DataType="SmallInt" AllowEmpty="False" Required="True">
	Public Property Status_id() As enum_status
		Get
			Status_id = Me.m_Status_id
		End Get
		Set(ByVal Value As enum_status)
			Me.m_Status_id = Value
		End Set
	End Property
    '<field Name="errmsg" DataType="String" AllowEmpty="True" Required="False">
    Public Property errmsg() As String
        Get
            If m_errmsg Is Nothing Then
                errmsg = ""
            Else
                errmsg = Me.m_errmsg
            End If
        End Get
        Set(ByVal Value As String)
            Me.m_errmsg = Value
        End Set
    End Property
    '<field Name="sender" DataType="String" AllowEmpty="False" Required="False">
    Public Property sender() As String
        Get
            If m_sender Is Nothing Then
                sender = ""
            Else
                sender = Me.m_sender
            End If
        End Get
        Set(ByVal Value As String)
            Me.m_sender = Value
        End Set
    End Property
    '<field Name="folder" DataType="SmallInt" AllowEmpty="False" Required="False">
	Public Property folder() As enum_Folder
		Get
			folder = Me.m_folder
		End Get
		Set(ByVal Value As enum_Folder)
			Me.m_folder = Value
		End Set
	End Property
    '<field Name="smsTime" DataType="String" AllowEmpty="False" Required="False">
    Public Property smsTime() As String
        Get
            If m_smsTime Is Nothing Then
                smsTime = ""
            Else
                smsTime = Me.m_smsTime
            End If
        End Get
        Set(ByVal Value As String)
            Me.m_smsTime = Value
        End Set
    End Property
    '<field Name="sentTime" DataType="String" AllowEmpty="False" Required="False">
    Public Property sentTime() As String
        Get
            If m_sentTime Is Nothing Then
                sentTime = ""
            Else
                sentTime = Me.m_sentTime
            End If
        End Get
        Set(ByVal Value As String)
            Me.m_sentTime = Value
        End Set
    End Property
    '<field Name="deleted" DataType="SmallInt" AllowEmpty="False" Required="False">
    Public Property deleted() As Integer
        Get
            deleted = Me.m_deleted
        End Get
        Set(ByVal Value As Integer)
            Me.m_deleted = Value
        End Set
    End Property
    '<field Name="Hide" DataType="SmallInt" AllowEmpty="False" Required="True">
    Public Property Hide() As Integer
        Get
            Hide = Me.m_Hide
        End Get
        Set(ByVal Value As Integer)
            Me.m_Hide = Value
        End Set
    End Property

    ' The index of m_ds that is currently pointed to
    Public ReadOnly Property dsIndex() As Integer Implements IDBClass.dsIndex
        Get
            Return m_dsIndex + 1
        End Get

    End Property

End Class
