''' <summary>
''' When its timer fires, this form asks for an XML file, reads it into a DataSet and inserts each
''' row of the first table through a tableGSMOutbox bound to frmMain's database connection, so
''' frmMain must be set before the timer fires. All inserts run inside one transaction, which is
''' handed to endTrans together with the failure flag once the loop ends, whether or not it ended
''' normally. A progress bar and status label follow the rows as they go in. Success shows a message
''' and sets DialogResult to OK; failure or cancelling sets Cancel.
''' </summary>
Public Class frmImportXML

    Public frmMain As frmSMSExpress

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Only a confirmed dialog writes strFilename and returns True; on cancel the caller's variable
    ''' is left as it was.
    ''' </summary>
    Private Function getOpenFilename(ByRef strFilename As String, ByVal filter As String) As Boolean
        With ofd
            .Filter = filter
            If .ShowDialog(Me) = DialogResult.OK Then
                strFilename = .FileName
                Return True
            Else
                Return False
            End If
        End With
    End Function

    Private Sub doImportXML()
        Dim strFilename As String
        ' True means the import failed or the dialog was cancelled. A first table with no rows
        ' leaves it False.
        Dim bResult As Boolean = False
        If getOpenFilename(strFilename, "XML file|*.xml") Then
            Try
                Dim ds As DataSet = New DataSet
                Dim dr As DataRow
                Dim tbl As tableGSMOutbox

                ' A file that yields no tables makes Tables(0) throw, which the outer Catch
                ' reports as an error.
                ds.ReadXml(strFilename)

                If ds.Tables(0).Rows.Count > 0 Then
                    With pgBar
                        .Minimum = 0
                        ' With Maximum equal to the row count, each successful insert adds one,
                        ' e.g. 3 rows run the bar from 0 to 3.
                        .Maximum = ds.Tables(0).Rows.Count
                        .Value = .Minimum
                    End With

                    With frmMain
                        tbl = New tableGSMOutbox(.dbConn)
                        With tbl
                            ' The transaction is opened on the same connection the table object
                            ' was built with, so every AddNew in the loop belongs to it.
                            .SqlTrn = beginTrans(frmMain.dbConn)
                            Try
                                For Each dr In ds.Tables(0).Rows
                                    ' The same tbl fields are overwritten for every row before
                                    ' AddNew; a column missing from the XML makes dr(...) throw
                                    ' into the Catch below.
                                    .content_id = dr("content_id")
                                    .deleted = dr("deleted")
                                    .errmsg = dr("errmsg")
                                    .folder = dr("folder")
                                    .msgIdx = dr("msgIdx")
                                    .receiverno = dr("receiverno")
                                    .sender = dr("sender")

                                    .sentTime = dr("sentTime")
                                    .smsTime = dr("smsTime")
                                    .Status_id = dr("Status_id")
                                    .timestamp = dr("timestamp")
                                    .userdata = dr("userdata")
                                    ' The first failed insert stops the loop, so later rows are
                                    ' never tried.
                                    If Not .AddNew Then
                                        MessageBox.Show(.ErrMessage, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        bResult = True
                                        Exit For
                                    Else
                                        lblStatus.Text = "Importing message ... (" & .sender & ")"
                                        With pgBar
                                            .Value = .Value + 1
                                        End With
                                        ' Lets the label and progress bar repaint while the loop
                                        ' holds the UI thread.
                                        Application.DoEvents()
                                    End If
                                Next
                            Catch
                                ' The failure flag is set before rethrowing so Finally hands True
                                ' to endTrans; the outer Catch then shows the message.
                                bResult = True
                                Throw
                            Finally
                                endTrans(.SqlTrn, bResult)
                                .Dispose()
                            End Try
                        End With
                        tbl = Nothing
                    End With
                End If
            Catch ex As Exception
                bResult = True
                MessageBox.Show(ex.Message, "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            bResult = True
        End If
        If Not bResult Then
            MessageBox.Show("Import process completed successfully.", "SMS Express", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' The timer is switched off first so the import runs once, after the form is already on
    ''' screen.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Timer1.Enabled = False
            doImportXML()
        Catch ex As Exception
            clsEventLogger.WriteAppErrLog(ex.Message, ex)
        End Try
    End Sub
End Class
