Imports System.Drawing
Imports AxMFB181

Public Class FbusControlTests
    ' The FBUS/IrDA control as SMS Express's designer sets it up on a shown form; its licence check refuses;
    ' behind it the phone connects, sends with an acknowledgement, and reports a message it receives.
    <Fact>
    Public Sub FbusPhone()
        Dim frm As New Form, pnl As New Panel, MFB As New AxMFB181Control
        Dim ack As __MFB181Control_SMSSendAckEvent = Nothing, incoming As __MFB181Control_IncomingSMSEvent = Nothing
        CType(MFB, System.ComponentModel.ISupportInitialize).BeginInit()
        frm.Controls.Add(pnl)
        pnl.Controls.Add(MFB)
        MFB.ContainingControl = frm
        MFB.Enabled = True
        MFB.Location = New Point(494, 252)
        MFB.Name = "MFB"
        MFB.OcxState = Nothing
        MFB.Size = New Size(32, 32)
        MFB.TabIndex = 8
        MFB.Visible = False
        CType(MFB, System.ComponentModel.ISupportInitialize).EndInit()
        frm.Show()
        Application.DoEvents()
        AddHandler MFB.SMSSendAck, Sub(s, e) ack = e
        AddHandler MFB.IncomingSMS, Sub(s, e) incoming = e

        Assert.False(MFB.SetLicense("Mobile FBUS 1.8", "YOUR-MFB-LICENSE-KEY"))
        Assert.False(MFB.IsLicensed)
        Assert.True(MFB.Connect("COM1F", MFB181.fbConnectionType.FBUS))
        Dim sms As MFB181._FBSms = MFB.SMS
        sms.MustWait = False
        sms.SendMessage("0123456789", "Hello", MFB181.fbSmsClass.fbNoClass, False)
        Assert.True(ack.bAck)

        CObj(sms).Deliver("+60123456789", "Hi there")
        Assert.NotNull(incoming)
        sms.Refresh()
        Assert.Equal(1, sms.Inbox.Count)
        Assert.Equal("Hi there", sms.Inbox(1).Text)
        Assert.Equal("+60123456789", sms.Inbox(1).Sender)
        frm.Close()
    End Sub
End Class
